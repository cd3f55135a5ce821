''' <summary>
''' Tests what the main window does at start. It restores the last folder at its first readable
''' picture and shows the help on a first run. A file argument opens that file's folder at the file
''' and stores its position. Settings written at close are restored by the next Start.
''' </summary>
Public Class StartTests
    Inherits UiTest

    <Fact>
    Public Sub RestoresTheLastFolderAtItsFirstReadablePictureAndShowsTheHelpOnTheFirstRun()
        Pictures("c"c)
        ' An unreadable x.jpg is skipped at start, so first is the index of the first other file;
        ' the count of 4 still includes it.
        File.WriteAllText(Path.Combine(Dir, "x.jpg"), "not a picture")
        ' With FirstRun cleared, the help panel is shown.
        DeleteSetting(Global.fis.Globals.appName, Global.fis.Globals.secName, "FirstRun")
        Dim first As Integer = Array.FindIndex(Listing(), Function(p) Not p.EndsWith("x.jpg"))

        Dim form = Start()

        Assert.Equal(Dir, form.TextBox1.Text)
        Assert.Equal("File: " & (first + 1) & " from 4", form.Label2.Text)
        Assert.StartsWith("Current: " & Listing()(first), form.Label3.Text)
        Assert.True(form.FirstRun.Visible)
        Click(form.FirstRun)
        Assert.False(form.FirstRun.Visible)
        Key(form, Keys.F1)
        Assert.True(form.FirstRun.Visible)
    End Sub

    <Fact>
    Public Sub AFileArgumentOpensItsFolderAtThatFile()
        Pictures("c"c)
        Dim chosen As String = Listing()(1)
        Dim exe As String = GetType(fis.Form1).Assembly.Location
        ' The program runs as its own process through mono with the chosen file as its argument.
        ' xdotool waits for the window whose title holds v and the version number, focuses it and
        ' presses Escape.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & chosen) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim window As String = Run("timeout", "30 xdotool search --sync --name v" & Global.fis.Globals.myVerNum).Trim().Split(ControlChars.Lf)(0)
            Run("xdotool", "windowfocus --sync " & window)
            Run("xdotool", "key Escape")
            Assert.True(program.WaitForExit(20000), "the program ends on Esc")
        End Using
        Dim saved As String = File.ReadAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono/registry/CurrentUser/software/vb and vba program settings", Global.fis.Globals.appName.ToLower(), Global.fis.Globals.secName.ToLower(), "values.xml"))
        ' LastCounter 1 matches the chosen Listing index 1, read from Mono's registry file.
        Assert.Contains("<value name=""LastCounter""" & vbLf & "type=""string"">1</value>", saved)
    End Sub

    Private Shared Function Run(program As String, args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' The output is read before WaitForExit, so a full pipe cannot stall the child.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub WhatTheMainWindowSavesAtCloseTheNextOneRestores()
        Pictures("d"c)
        Dim zero As String = Path.Combine(Dir, "zero")
        Dim form = Start()
        Key(form, Keys.N)
        Click(form.RuEn)
        Global.fis.Globals.moveOnKey(10) = zero
        Grid(form, 1)
        Key(form, Keys.F2)
        form.Close()
        Global.fis.My.MyProject.Forms.Form2.Close()
        ' The slot is cleared, so the assert below proves the restart restored it.
        Global.fis.Globals.moveOnKey(10) = ""

        form = Start()

        ' The next page and Russian, both saved at close, come back together.
        Assert.Equal("Файлы с 2 по 7 из 4", form.Label2.Text)
        Assert.Equal(zero, Global.fis.Globals.moveOnKey(10))
        WaitFor(Function() Global.fis.My.MyProject.Forms.Form2.Visible, "the table open at exit opens again")
    End Sub
End Class
