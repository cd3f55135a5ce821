''' <summary>
''' Drives the main form through the helpers it inherits, one scenario per test: each test fills the
''' fresh temp folder with pictures, sometimes changes saved settings, starts the form, then presses
''' keys, clicks or raises events and checks the labels, the status line and the controls it
''' touches. Place reads the "File: N from M" position from Label2, and most assertions compare that
''' text after a step. Settings must be written before Start, because the form reads them as it
''' starts. Each test gets a new folder and settings, so the tests do not depend on one another.
''' </summary>
Public Class ViewTests
    Inherits UiTest

    Private Shared Function Place(form As fis.Form1) As String
        Return form.Label2.Text
    End Function

    <Fact>
    Public Sub BrowseListsTheChosenFolderAndShowsItsFirstFile()
        Pictures("c"c)
        ' Pictures saved the folder as the last one, so removing it makes the form start with no
        ' folder and leaves Browse to list it.
        DeleteSetting(Global.fis.Globals.appName, Global.fis.Globals.secName, "ImageFolder")
        Dim form = Start()
        ' The answer is armed before the click because Button1 opens a modal folder dialog, and
        ' PerformClick does not return until the timer picks the folder and presses OK.
        PickFolder(Dir)

        form.Button1.PerformClick()

        Assert.Equal(Dir, form.TextBox1.Text)
        Assert.Equal("File: 1 from 3", Place(form))
        Assert.Equal("Folder selected " & Dir, form.StatusL.Text)
    End Sub

    <Fact>
    Public Sub PagesForwardBackWrapsAndJumps()
        ' Twelve files, a to l, so paging can wrap in both directions.
        Pictures("l"c)
        Setting("preCashingIsEnabled", "1")
        Setting("SkipNSFiles", "0")
        Dim form = Start()
        Assert.NotNull(form.PictureBox2.Image)
        Key(form, Keys.N)
        Assert.Equal("File: 2 from 12", Place(form))
        ' From file 2, P goes back to 1 and PageUp then wraps to the last file.
        Key(form, Keys.P)
        Key(form, Keys.PageUp)
        Assert.Equal("File: 12 from 12", Place(form))
        Key(form, Keys.Space)
        Assert.Equal("File: 1 from 12", Place(form))
        ' A wheel step of -120, and then a left click, together move from 1 to 3; a right click
        ' then moves back one.
        Raise(form.PictureBox1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        Click(form.PictureBox1)
        Assert.Equal("File: 3 from 12", Place(form))
        Click(form.PictureBox1, MouseButtons.Right)
        Assert.Equal("File: 2 from 12", Place(form))
        Key(form, Keys.E)
        Assert.Equal("File: 12 from 12", Place(form))
        Key(form, Keys.H)
        Key(form, Keys.S)
        Assert.Equal("File: 11 from 12", Place(form))
        ' Past the end, +10 goes on from the front less one: 10 + 10 - 12 - 1 = 7.
        Key(form, Keys.S)
        ' The zero-based position 7 from the comment above is shown as file 8.
        Assert.Equal("File: 8 from 12", Place(form))
        ' Below zero, -10 and -100 land on the last file.
        Key(form, Keys.W)
        Assert.Equal("File: 12 from 12", Place(form))
        Key(form, Keys.H)
        Key(form, Keys.Q)
        Assert.Equal("File: 12 from 12", Place(form))
        Key(form, Keys.X)
        Assert.Equal("File: 12 from 12", Place(form))
    End Sub

    <Fact>
    Public Sub AnUnreadableFileIsSkippedOrShownAsNotSupported()
        Pictures("c"c)
        ' Text written under a .jpg name makes a fourth file that cannot be read as a picture.
        Dim bad As String = Path.Combine(Dir, "x.jpg")
        File.WriteAllText(bad, "not a picture")
        Dim shown As New List(Of String)
        Dim form = Start()
        ' Four presses of N visit each of the four files once, recording each file's text before
        ' moving on.
        For i As Integer = 1 To 4
            shown.Add(form.Label3.Text)
            Key(form, Keys.N)
        Next
        Assert.DoesNotContain(shown, Function(t) t.Contains(bad))
        ' Closing disposes the default instance, so the next Start gets a new form that reads the
        ' changed SkipNSFiles setting.
        form.Close()

        Setting("SkipNSFiles", "0")
        form = Start()
        shown.Clear()
        For i As Integer = 1 To 4
            shown.Add(form.Label3.Text)
            Key(form, Keys.N)
        Next
        Assert.Contains(shown, Function(t) t.Contains(bad))
    End Sub

    ''' <summary>
    ''' Whether a 40x30 picture file is now 30x40 with its top-left mark at the top right, where a
    ''' quarter turn clockwise puts it.
    ''' </summary>
    Private Shared Function TurnedClockwise(file As String) As Boolean
        Using img As New Bitmap(file)
            ' The red mark covers 10x7 pixels at the top left. After a clockwise quarter turn the
            ' picture is 30x40 and the mark sits at the top right, so pixel (29,0) is red and
            ' pixel (0,0) is not.
            Return img.Size = New Size(30, 40) AndAlso img.GetPixel(29, 0).ToArgb() = Color.Red.ToArgb() AndAlso img.GetPixel(0, 0).ToArgb() <> Color.Red.ToArgb()
        End Using
    End Function

    Private Shared Function Pixels(file As String) As Integer()
        Using img As New Bitmap(file)
            ' Row-major ARGB values, so two reads of a file compare pixel by pixel.
            Return (From y In Enumerable.Range(0, img.Height) From x In Enumerable.Range(0, img.Width) Select img.GetPixel(x, y).ToArgb()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub RAndTTurnTheShownPictureAQuarterAndSaveIt()
        ' PNG is lossless, so after R and T the pixels can match the original exactly.
        Dim file As String = Picture("a.png", 40, 30)
        Dim original = Pixels(file)
        Setting("ImageFolder", Dir)
        Dim form = Start()

        Key(form, Keys.R)
        Assert.True(TurnedClockwise(file), "R turns the picture a quarter clockwise")
        Key(form, Keys.T)
        Assert.Equal(original, Pixels(file))
        Assert.Equal("File saved: " & file, form.StatusL.Text)

        Dim firstBox = Box(Grid(form, 1), 0)
        ' Grid preset 1 gives the 3x2 grid. The box fills later, so the test polls up to ten
        ' seconds, and a width of 40 shows it holds the unturned picture.
        WaitFor(Function() firstBox.Image IsNot Nothing AndAlso firstBox.Image.Width = 40, "the box shows the picture")
        Click(firstBox)
        Key(form, Keys.R)
        Assert.True(TurnedClockwise(file), "R turns the checked box's picture a quarter clockwise")
    End Sub

    <Fact>
    Public Sub VCyclesTheSizeModes()
        Pictures("a"c)
        Dim form = Start()
        Dim modes As New List(Of String)
        For i As Integer = 1 To 5
            Key(form, Keys.V)
            modes.Add(form.ComboBox4.Text & form.PictureBox1.SizeMode.ToString())
        Next
        ' Each entry joins the combo box text with the PictureBox size mode, so the label and the
        ' mode it sets are checked together.
        Assert.Equal({"AAutoSize", "CCenterImage", "NNormal", "SStretchImage", "ZZoom"}, modes)
    End Sub

    ''' <summary>
    ''' What the player stand-in paints as its state: playing, paused or stopped.
    ''' </summary>
    Private Shared Function PlayerState(form As fis.Form1) As String
        Return form.VideoBox1.GetType().GetField("stateText", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form.VideoBox1)
    End Function

    <Fact>
    Public Sub VideoModeHandsTheFileToThePlayerAndItsKeysReachIt()
        Pictures("b"c)
        Dim form = Start()
        Key(form, Keys.Z)
        Assert.True(form.RadioButton1.Checked)
        Assert.Equal(Listing()(0), form.VideoBox1.URL)
        Assert.Equal("playing", PlayerState(form))
        Key(form, Keys.V)
        Assert.Equal("paused", PlayerState(form))
        Key(form, Keys.R)
        Assert.Equal("playing", PlayerState(form))
        Key(form, Keys.T)
        Assert.Equal("stopped", PlayerState(form))
        Key(form, Keys.F)
        Assert.True(form.VideoBox1.fullScreen)
        Key(form, Keys.N)
        Assert.Equal(Listing()(1), form.VideoBox1.URL)
        Key(form, Keys.Z)
        Assert.True(form.RadioButtonPicVid.Checked)
        Assert.False(form.VideoBox1.Visible)
        ' A lower child index is drawn in front in WinForms z-order.
        Assert.True(form.Controls.GetChildIndex(form.Panel3) < form.Controls.GetChildIndex(form.Panel2), "the single view is in front of the grid")
        Dim shown = CType(form.Panel3.Controls(0), PictureBox)
        Assert.Equal(Listing()(1), shown.ImageLocation)
        Assert.NotNull(shown.Image)
        Key(form, Keys.Z)
        Assert.True(form.RadioButton1.Checked)
        Assert.True(form.VideoBox1.Visible)
    End Sub

    <Fact>
    Public Sub TheMaskAndTheRereadListTheFolderAnew()
        Pictures("c"c)
        Picture("m.png")
        Dim form = Start()
        Assert.Equal("File: 1 from 4", Place(form))

        form.FileMaskText.Text = "*.png"
        form.Button7.PerformClick()
        Assert.Equal("File: 1 from 1", Place(form))
        form.FileMaskText.Text = "*.jpg"
        Raise(form.FileMaskText, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("File: 1 from 3", Place(form))

        Picture("d.jpg")
        ' d.jpg is written after the listing, so only the reread counts it: 3 + 1 = 4.
        form.butI.PerformClick()
        Assert.Equal("File: 1 from 4", Place(form))
    End Sub

    <Fact>
    Public Sub TheLanguageSwitchRelabelsTheWindow()
        Dim form = Start()
        Click(form.RuEn)
        Assert.Equal("Обзор..", form.Button1.Text)
        Assert.Equal("EN", form.RuEn.Text)
        Click(form.RuEn)
        Assert.Equal("Browse..", form.Button1.Text)
    End Sub
End Class
