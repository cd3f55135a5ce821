Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>
''' Base of the tests: a new folder and new settings for each test, the main form as the program
''' starts it (the default instance), and the means to drive it as a user does.
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "fis-test-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Dir)
        Try
            DeleteSetting(Global.fis.Globals.appName)
        Catch ex As Exception
        End Try
        Setting("FirstRun", "shown")
        Setting("LngRus", "0")
        Setting("useThreadsForActions", "0")
        Setting("preCashingIsEnabled", "0")
        Setting("formOfTableAndSettingsAreOpened", "0")
    End Sub

    Protected Shared Sub Setting(name As String, value As String)
        SaveSetting(Global.fis.Globals.appName, Global.fis.Globals.secName, name, value)
    End Sub

    ''' <summary>
    ''' Writes a picture of the given size, with a red mark in its top-left corner, into the test
    ''' folder (or a path under it) and returns its full path. The extension picks the format.
    ''' </summary>
    Protected Function Picture(name As String, Optional width As Integer = 40, Optional height As Integer = 30) As String
        Dim file As String = Path.Combine(Dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using bmp As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(name.Length * 20 Mod 256, width Mod 256, 90))
                g.FillRectangle(Brushes.Red, 0, 0, width \ 4, height \ 4)
            End Using
            bmp.Save(file, If(name.EndsWith(".png"), ImageFormat.Png, ImageFormat.Jpeg))
        End Using
        Return file
    End Function

    ''' <summary>
    ''' A folder of pictures a.jpg to the given letter, saved as the last folder, at position 0.
    ''' </summary>
    Protected Function Pictures(last As Char) As String()
        Dim files As New List(Of String)
        For c As Integer = AscW("a"c) To AscW(last)
            files.Add(Picture(ChrW(c) & ".jpg"))
        Next
        Setting("ImageFolder", Dir)
        Return files.ToArray()
    End Function

    ''' <summary>
    ''' The folder listing in the order the program reads it.
    ''' </summary>
    Protected Function Listing() As String()
        Return FileIO.FileSystem.GetFiles(Dir).ToArray()
    End Function

    Protected Function Start() As fis.Form1
        Dim form As fis.Form1 = Global.fis.My.MyProject.Forms.Form1
        form.Show()
        Pump()
        Return form
    End Function

    ''' <summary>
    ''' Picks a grid preset in the first combo box (1 is 3x2, 4 is 12x8), as a user does.
    ''' </summary>
    Protected Shared Function Grid(form As fis.Form1, preset As Integer) As fis.Form1
        form.ComboBox1.SelectedIndex = preset
        Raise(form.ComboBox1, "OnSelectionChangeCommitted", EventArgs.Empty)
        Return form
    End Function

    ''' <summary>
    ''' Grid box N, by the "P" + N name the form gives it.
    ''' </summary>
    Protected Shared Function Box(form As fis.Form1, index As Integer) As PictureBox
        Return CType(form.Panel2.Controls("P" & index), PictureBox)
    End Function

    Protected Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    Protected Shared Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim until As Date = Date.Now.AddSeconds(10)
        Do Until condition() OrElse Date.Now > until
            Pump()
        Loop
        Assert.True(condition(), what)
    End Sub

    Protected Shared Sub Key(form As Object, keys As Keys)
        form.keybUse(New KeyEventArgs(keys))
        Pump()
    End Sub

    ''' <summary>
    ''' Raises a control's event through its protected On... method, as the control does itself.
    ''' </summary>
    Protected Shared Sub Raise(target As Object, onEvent As String, e As EventArgs)
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, New Object() {e})
        Pump()
    End Sub

    Protected Shared Sub Click(target As Control, Optional button As MouseButtons = MouseButtons.Left)
        Raise(target, "OnClick", New MouseEventArgs(button, 1, 2, 2, 0))
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog from a timer on the UI thread, while the code waits in it.
    ''' </summary>
    Protected Shared Sub Answer(action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal AndAlso f.Visible Then
                                           timer.Stop()
                                           action(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Picks a folder in the next folder dialog, as its tree does when a folder is chosen there,
    ''' and presses OK.
    ''' </summary>
    Protected Shared Sub PickFolder(folder As String)
        Answer(Sub(dialog)
                   Dim owner As FolderBrowserDialog = dialog.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
                   owner.SelectedPath = folder
                   Find(Of Button)(dialog, "OK").PerformClick()
               End Sub)
    End Sub

    Protected Shared Function Find(Of T As Control)(parent As Control, Optional text As String = Nothing) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso (text Is Nothing OrElse c.Text = text) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Works the keyboard (xdotool's words: type TEXT, key NAME, keydown NAME) with the form
    ''' focused, as a user does.
    ''' </summary>
    Protected Shared Sub Keyboard(form As Form, keys As String)
        Xdotool("windowfocus --sync " & form.Handle.ToInt64())
        Xdotool(keys)
        Pump()
    End Sub

    ''' <summary>
    ''' Holds a modifier key (xdotool's name: ctrl, shift) on the keyboard while the action runs,
    ''' with the form focused, as a user does.
    ''' </summary>
    Protected Shared Sub Hold(form As Form, modifier As String, action As Action)
        Keyboard(form, "keydown " & modifier)
        Try
            WaitFor(Function() Control.ModifierKeys <> Keys.None, modifier & " is held")
            action()
        Finally
            Xdotool("keyup " & modifier)
            WaitFor(Function() Control.ModifierKeys = Keys.None, modifier & " is let go")
        End Try
    End Sub

    Private Shared Sub Xdotool(args As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Pump()
        Try
            Directory.Delete(Dir, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
