''' <summary>
''' Tests how the main window sends, deletes and undoes files, and how it settles name clashes. Each
''' test first sets folders and options, through settings read at Start or directly on the Globals.
''' It then acts with keys or buttons and checks the files on disk and the counter label. Clash
''' tests answer the file-exists dialog, Form3, through the callback given to Answer. That callback
''' sends it keys, ticks its box or types into its name box.
''' </summary>
Public Class SendTests
    Inherits UiTest

    ''' <summary>
    ''' A target folder inside the test folder (the listing reads no subfolders), set for a key slot.
    ''' </summary>
    Private Function Target(name As String, Optional slot As Integer = 0) As String
        Dim folder As String = Path.Combine(Dir, name)
        Directory.CreateDirectory(folder)
        ' The default slot 0 writes no setting; slot 10 is the folder of key 0.
        If slot > 0 Then Setting("MoveOn" & slot, folder)
        Return folder
    End Function

    Private Shared Function Names(folder As String) As String()
        ' The names are sorted so that the assertions do not depend on the order GetFiles returns.
        Return Directory.GetFiles(folder).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' The folder holds only s.jpg, and the target one s.jpg too: the same bytes, or another
    ''' picture of another size. The list is read again and key 1 sends s.jpg.
    ''' </summary>
    Private Sub SendIntoClash(form As fis.Form1, target As String, sameSize As Boolean, Optional taken As String = Nothing)
        ' The target is emptied so each call starts from exactly one clash.
        For Each f In Directory.GetFiles(target)
            File.Delete(f)
        Next
        ' A taken name blocks the first rename candidate.
        If taken IsNot Nothing Then File.WriteAllText(Path.Combine(target, taken), "")
        Dim source As String = Picture("s.jpg", 40, 30)
        ' With sameSize, the target gets the source's own bytes. Otherwise it gets a 20x20 PNG's
        ' bytes named s.jpg, whose size differs from the 40x30 source.
        File.Copy(If(sameSize, source, Picture("t.png", 20, 20)), Path.Combine(target, "s.jpg"))
        ' Removing t.png leaves s.jpg as the only file for the reread listing.
        If Not sameSize Then File.Delete(Path.Combine(Dir, "t.png"))
        form.butI.PerformClick()
        Key(form, Keys.D1)
    End Sub

    Private Shared Function SizeOf(file As String) As Size
        Using img As Image = Image.FromFile(file)
            Return img.Size
        End Using
    End Function

    Private Shared Function Answered(key As Keys) As Action(Of Form)
        ' The key goes to the dialog's OnKeyDown directly, not through the system keyboard.
        Return Sub(dialog) Raise(dialog, "OnKeyDown", New KeyEventArgs(key))
    End Function

    ''' <summary>
    ''' Works the dialog's keyboard as a user does. A dialog that the keys leave unanswered is
    ''' closed after a while, so that the test fails on its files instead of waiting in it. The
    ''' reused form keeps the answer of its last opening, so that answer is cleared first.
    ''' </summary>
    Private Shared Sub KeyboardAnswers(dialog As Form, keys As String)
        dialog.DialogResult = DialogResult.None
        Keyboard(dialog, keys)
        Dim until As Date = Date.Now.AddSeconds(5)
        ' Pump keeps messages flowing so the dialog can act on the keys; the wait stops after five
        ' seconds.
        Do While dialog.DialogResult = DialogResult.None AndAlso Date.Now < until
            Pump()
        Loop
        If dialog.DialogResult = DialogResult.None Then dialog.Close()
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheFileFromDiskAndListInlineOrInTheBackgroundToTheRecycleBin()
        Pictures("c"c)
        Dim form = Start()
        Dim first As String = Listing()(0)
        Key(form, Keys.Delete)
        Assert.False(File.Exists(first))
        ' The delete is inline here: three files become two.
        Assert.Equal("File: 1 from 2", form.Label2.Text)
        form.Close()

        ' These settings are read only at start, hence the new form. A background delete finishes
        ' later, so WaitFor polls for it.
        Setting("useThreadsForActions", "1")
        Setting("flagDeleteToRecycle", "1")
        form = Start()
        Dim second As String = Listing()(0)
        ' Button4 deletes as the Delete key did.
        form.Button4.PerformClick()
        WaitFor(Function() Not File.Exists(second), "the background thread deletes the file")
        Assert.Equal("File: 1 from 1", form.Label2.Text)
    End Sub

    <Fact>
    Public Sub AKeyMovesOrCopiesTheFileToItsFolder()
        Pictures("c"c)
        Dim one As String = Target("one", 1)
        Dim zero As String = Target("zero", 10)
        Dim form = Start()
        Dim a As String = Listing()(0)

        Key(form, Keys.D1)
        Assert.Equal({Path.GetFileName(a)}, Names(one))
        Assert.False(File.Exists(a))
        Assert.Equal("File: 1 from 2", form.Label2.Text)

        ' Set on the global, copy mode takes effect at the next key. The copied file stays on disk
        ' but leaves the list, which goes from 2 to 1.
        Global.fis.Globals.copyMode = True
        Dim b As String = Listing()(0)
        Key(form, Keys.D0)
        Assert.Equal({Path.GetFileName(b)}, Names(zero))
        Assert.True(File.Exists(b))
        Assert.Equal("File: 1 from 1", form.Label2.Text)

        Key(form, Keys.D5)
        ' Key 5 has no folder, so only the status changes.
        Assert.Equal("! No dest folder set with key #5", form.StatusL.Text)
    End Sub

    <Fact>
    Public Sub ANameClashFollowsTheOverwriteMode()
        Dim one As String = Target("one", 1)
        Setting("ImageFolder", Dir)
        Dim form = Start()
        Dim moved As String = Path.Combine(one, "s.jpg")
        Dim source As String = Path.Combine(Dir, "s.jpg")

        Global.fis.Globals.overWriteMode = 1
        SendIntoClash(form, one, False)
        Assert.Equal({"s.jpg"}, Names(one))
        ' Overwrite puts the 40x30 source in place of the 20x20 file and removes the source, since
        ' this is a move.
        Assert.Equal(New Size(40, 30), SizeOf(moved))
        Assert.False(File.Exists(source))

        ' Renaming takes the first free name: s0.jpg is taken, so s1.jpg.
        Global.fis.Globals.overWriteMode = 2
        SendIntoClash(form, one, False, "s0.jpg")
        Assert.Equal({"s.jpg", "s0.jpg", "s1.jpg"}, Names(one))

        Global.fis.Globals.overWriteMode = 3
        ' Same size in mode 3: the source is deleted and the target keeps its one file.
        SendIntoClash(form, one, True)
        Assert.Equal({"s.jpg"}, Names(one))
        Assert.False(File.Exists(source))
        SendIntoClash(form, one, False)
        ' A different size in mode 3 renames to s0.jpg.
        Assert.Equal({"s.jpg", "s0.jpg"}, Names(one))

        Global.fis.Globals.overWriteMode = 4
        SendIntoClash(form, one, True)
        Assert.False(File.Exists(source))
        ' A different size in mode 4 opens the dialog; answered with C, both files stay where they
        ' were.
        Answer(Answered(Keys.C))
        SendIntoClash(form, one, False)
        Assert.Equal({"s.jpg"}, Names(one))
        Assert.True(File.Exists(source))
    End Sub

    <Fact>
    Public Sub EachAnswerOfTheFileExistsDialogActsOnTheClash()
        Dim one As String = Target("one", 1)
        Setting("ImageFolder", Dir)
        Dim form = Start()
        Dim source As String = Path.Combine(Dir, "s.jpg")

        Answer(Answered(Keys.O))
        SendIntoClash(form, one, False)
        ' O overwrites, so the target holds the 40x30 picture.
        Assert.Equal(New Size(40, 30), SizeOf(Path.Combine(one, "s.jpg")))
        Assert.False(File.Exists(source))

        Answer(Answered(Keys.R))
        SendIntoClash(form, one, False)
        Assert.Equal({"s.jpg", "s0.jpg"}, Names(one))

        ' The name is typed over the suggested one, and F6 in the box renames.
        Answer(Sub(dialog)
                   Dim box = CType(dialog, fis.Form3).TextBox1
                   box.Focus()
                   ' Only the part after the last backslash is selected, so the typed name
                   ' replaces the file name and keeps the folder path.
                   box.Select(box.Text.LastIndexOf("\") + 1, box.Text.Length)
                   Keyboard(dialog, "type kid.jpg")
                   ' F6 is pressed only once the typed name is in the box.
                   WaitFor(Function() box.Text.EndsWith("\kid.jpg"), "the name is typed into the box")
                   KeyboardAnswers(dialog, "key F6")
               End Sub)
        SendIntoClash(form, one, False)
        Assert.Equal({"kid.jpg", "s.jpg"}, Names(one))

        ' The next dialog answers its keys, though the last one was closed from the name box.
        Answer(Sub(dialog) KeyboardAnswers(dialog, "key d"))
        SendIntoClash(form, one, False)
        ' The d answer leaves only the existing s.jpg in the target and removes the source.
        Assert.Equal({"s.jpg"}, Names(one))
        Assert.False(File.Exists(source))

        Answer(Answered(Keys.Escape))
        SendIntoClash(form, one, False)
        Assert.Equal({"s.jpg"}, Names(one))
        ' Escape leaves both files untouched.
        Assert.True(File.Exists(source))

        Answer(Answered(Keys.R))
        SendIntoClash(form, one, False)
        Answer(Answered(Keys.L))
        SendIntoClash(form, one, False)
        ' After an R answer, L gives the same result as R did: s0.jpg next to s.jpg.
        Assert.Equal({"s.jpg", "s0.jpg"}, Names(one))
    End Sub

    <Fact>
    Public Sub RepeatForAllMatchesAnswersTheRestOfTheBatch()
        Dim one As String = Target("one", 1)
        For Each n In {"a.jpg", "b.jpg"}
            ' The target gets a 20x20 copy and the folder a 40x30 picture of each name, so both
            ' files clash with different sizes.
            File.Copy(Picture(n, 20, 20), Path.Combine(one, n))
            Picture(n, 40, 30)
        Next
        Setting("ImageFolder", Dir)
        Dim form = Start()
        Grid(form, 1)
        Key(form, Keys.A Or Keys.Control)
        Dim dialogs As Integer = 0
        Answer(Sub(dialog)
                   dialogs += 1
                   ' The box is ticked before R, so R also settles b.jpg without a second dialog.
                   CType(dialog, fis.Form3).CheckBox1.Checked = True
                   Raise(dialog, "OnKeyDown", New KeyEventArgs(Keys.R))
               End Sub)

        Key(form, Keys.D1)

        Assert.Equal(1, dialogs)
        Assert.Equal({"a.jpg", "a0.jpg", "b.jpg", "b0.jpg"}, Names(one))

        ' The next send asks again, and the box says so.
        File.Copy(Picture("c.jpg"), Path.Combine(one, "c.jpg"))
        form.butI.PerformClick()
        Key(form, Keys.A Or Keys.Control)
        Dim ticked As Boolean = True
        Answer(Sub(dialog)
                   ticked = CType(dialog, fis.Form3).CheckBox1.Checked
                   Raise(dialog, "OnKeyDown", New KeyEventArgs(Keys.C))
               End Sub)
        Key(form, Keys.D1)
        ' The repeat choice does not carry over to a new send.
        Assert.False(ticked)
    End Sub

    <Fact>
    Public Sub UndoBringsAMovedFileBackAndDeletesACopy()
        Pictures("c"c)
        Dim one As String = Target("one", 1)
        Dim form = Start()
        Dim a As String = Listing()(0)
        Key(form, Keys.D1)
        Key(form, Keys.U)
        Assert.True(File.Exists(a))
        Assert.Empty(Names(one))
        ' Undo returns the moved file and the list again counts 3.
        Assert.EndsWith(" from 3", form.Label2.Text)

        Global.fis.Globals.copyMode = True
        ' The copied file stays in the list, so the undo that deletes the copy leaves the count at
        ' 3.
        Global.fis.Globals.flagToExcludeCopyedFiles = False
        Key(form, Keys.D1)
        Assert.Single(Names(one))
        form.Button6.PerformClick()
        Assert.Empty(Names(one))
        Assert.EndsWith(" from 3", form.Label2.Text)
        Key(form, Keys.F12)
        ' After both undos, F12 finds no history left.
        Assert.Equal("! No history about moved/copyed files", form.StatusL.Text)
    End Sub

    <Fact>
    Public Sub UndoOfAGridCopyPutsEachSourceBackInTheList()
        Pictures("f"c)
        Dim one As String = Target("one", 1)
        Setting("CopyMode", "1")
        Dim form = Start()
        Grid(form, 1)
        Dim boxes = Enumerable.Range(0, 6).Select(Function(i) Box(form, i)).ToArray()
        Click(boxes(0))
        Click(boxes(1))
        Key(form, Keys.D1)
        ' Two copied files leave the list, so 6 becomes 4.
        Assert.Equal("Files 1-6 from 4", form.Label2.Text)

        Key(form, Keys.U)

        Assert.Empty(Names(one))
        ' The undo deletes both copies and puts both sources back on the page.
        Assert.Equal("Files 1-6 from 6", form.Label2.Text)
        Assert.Equal(Listing().OrderBy(Function(n) n), boxes.Select(Function(b) b.ImageLocation).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub CtrlMAndCtrlCSendToAFolderPickedOnTheSpot()
        Pictures("c"c)
        Dim two As String = Target("two")
        Dim form = Start()
        Dim a As String = Listing()(0)
        ' The folder is set before each send that asks for one.
        PickFolder(two)
        Key(form, Keys.M Or Keys.Control)
        Assert.Equal({Path.GetFileName(a)}, Names(two))
        Assert.False(File.Exists(a))

        Dim b As String = Listing()(0)
        PickFolder(two)
        Key(form, Keys.C Or Keys.Control)
        ' Ctrl+C copies, so the source stays.
        Assert.Contains(Path.GetFileName(b), Names(two))
        Assert.True(File.Exists(b))

        Grid(form, 1)
        Dim firstBox = Box(form, 0)
        Dim c As String = firstBox.ImageLocation
        Click(firstBox)
        PickFolder(two)
        ' In the grid, Ctrl+M moves the checked box's file.
        Key(form, Keys.M Or Keys.Control)
        Assert.Contains(Path.GetFileName(c), Names(two))
        Assert.False(File.Exists(c))
    End Sub

    <Fact>
    Public Sub TheFileActionQueueGoesOnPastItsLastRowFromTheFirst()
        For i As Integer = 1 To 96
            Picture(i & ".png", 2, 2)
        Next
        Setting("ImageFolder", Dir)
        Dim one As String = Target("one", 1)
        Setting("CopyMode", "1")
        Setting("flagToExcludeCopyedFiles", "0")
        ' Overwrite mode 1 keeps repeated copies from asking. Keeping copied files listed lets
        ' every round check all 96 again.
        Setting("overWriteMode", "1")
        Dim form = Start()
        Grid(form, 4)

        ' 105 sends of the 96 boxes queue 10080 copies, more than the queue's 10000 rows.
        For round As Integer = 1 To 105
            ' Emptying the target before the last round means the final count shows only round
            ' 105's copies, made after the queue has wrapped.
            If round = 105 Then Directory.Delete(one, True) : Directory.CreateDirectory(one)
            Key(form, Keys.A Or Keys.Control)
            Key(form, Keys.D1)
        Next

        Assert.Equal(96, Directory.GetFiles(one).Length)
    End Sub
End Class
