''' <summary>
''' Tests the key-folder table, Form2, and the small panel, Form4, opened by F2 from the main
''' window. A folder chosen in a cell becomes the target of that key and of a click on its number.
''' The table's options change the next send, and some come back after a restart. Small mode opens
''' Form4 instead, whose buttons send and delete and whose last button returns to the table.
''' </summary>
Public Class TableTests
    Inherits UiTest

    Private Shared Function Table() As fis.Form2
        Return Global.fis.My.MyProject.Forms.Form2
    End Function

    Private Shared Sub ClickCell(column As Integer, row As Integer)
        ' The column and row go straight to Form2's handler: row 2 is slot 3, key 3.
        Raise(Table().DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(column, row))
    End Sub

    <Fact>
    Public Sub AFolderChosenInTheTableIsWhereItsKeyAndNumberSendTheFile()
        Pictures("c"c)
        Dim three As String = Path.Combine(Dir, "three")
        Directory.CreateDirectory(three)
        Dim form = Start()
        Key(form, Keys.F2)
        Assert.True(Table().Visible)

        PickFolder(three)
        ClickCell(1, 2)
        Assert.Equal(three, Table().DataGridView1.Rows(2).Cells(1).Value)
        Dim a As String = Listing()(0)
        Key(form, Keys.D3)
        Assert.True(File.Exists(Path.Combine(three, Path.GetFileName(a))))

        Dim b As String = Listing()(0)
        ClickCell(0, 2)
        ' Clicking the number cell of row 2 sends as key 3 does.
        Assert.True(File.Exists(Path.Combine(three, Path.GetFileName(b))))
        Raise(Table(), "OnKeyDown", New KeyEventArgs(Keys.N))
        ' N on the table reaches the main window's keyboard handler.
        Assert.Equal("File: 1 from 1", form.Label2.Text)
    End Sub

    <Fact>
    Public Sub TheTableSettingsChangeTheNextSendAndOnTopComesBackAfterARestart()
        Pictures("b"c)
        Dim first As String = Listing()(0)
        Dim one As String = Path.Combine(Dir, "one")
        Directory.CreateDirectory(one)
        File.Copy(first, Path.Combine(one, Path.GetFileName(first)))
        Setting("MoveOn1", one)
        Dim form = Start()
        Key(form, Keys.F2)
        Table().CheckBox1.Checked = True
        ' Index 2 is auto-rename, so the clash gives name plus 0.jpg, and copy mode keeps the
        ' source.
        Table().ComboBox1.SelectedIndex = 2
        Table().CheckBox2.Checked = True
        Assert.True(Table().TopMost)

        Key(form, Keys.D1)

        Assert.True(File.Exists(first))
        Assert.True(File.Exists(Path.Combine(one, Path.GetFileNameWithoutExtension(first) & "0.jpg")))
        form.Close()
        Table().Close()
        Key(Start(), Keys.F2)
        ' On-top comes back through the SetOnTop setting, along with copy mode and key 1's folder.
        Assert.True(Table().TopMost)
        Assert.True(Table().CheckBox1.Checked)
        Assert.Equal(one, Table().DataGridView1.Rows(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub TheSmallPanelSendsDeletesAndGoesBackToTheTable()
        Pictures("c"c)
        Dim two As String = Path.Combine(Dir, "two")
        Directory.CreateDirectory(two)
        Setting("MoveOn2", two)
        ' With small mode set, F2 opens Form4 rather than the table.
        Setting("numFormInSmallMode", "1")
        Dim form = Start()
        Key(form, Keys.F2)
        Dim panel As fis.Form4 = Global.fis.My.MyProject.Forms.Form4
        Assert.True(panel.Visible)

        Dim a As String = Listing()(0)
        panel.Button2.PerformClick()
        Assert.True(File.Exists(Path.Combine(two, Path.GetFileName(a))))
        Dim b As String = Listing()(0)
        panel.Button11.PerformClick()
        ' Button11 deletes the current file, leaving one of three.
        Assert.False(File.Exists(b))
        Assert.Equal("File: 1 from 1", form.Label2.Text)

        panel.Button12.PerformClick()
        ' Button12 clears small mode and shows the table.
        Assert.False(Global.fis.Globals.numFormInSmallMode)
        Assert.True(Table().Visible)
    End Sub
End Class
