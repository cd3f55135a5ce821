''' <summary>
''' Shows and edits the shared options and the ten key folders from Globals. Form2_Load localizes
''' the labels, fills one grid row per key and copies each global into its control. After that,
''' every control's change handler writes its value straight back into Globals, so the next file
''' action uses it without a restart. The one exception is the on-top box, which has no global: it
''' is read from the "SetOnTop" setting at load and otherwise only sets this window's TopMost. Key
''' presses and clicks on a key number are passed to Form1, so the table can drive the sorter as the
''' main window does.
''' </summary>
Public Class Form2
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If lngRus Then
            Me.Text = "Таблица каталогов-получателей"
            ColumnKey.HeaderText = "Клавиша"
            ColumnFolder.HeaderText = "Каталог-получатель"
            Label1.Text = "Если файл существует:"
            ' The position of each item is the stored overWriteMode, so this order must match the
            ' English list below. The tests show 1 overwriting, 2 taking the first free name
            ' (s0.jpg, then s1.jpg) and 3 or 4 deleting the source when the sizes match.
            ComboBox1.Items.AddRange(New Object() {"спросить", "перезаписать", "автоПереименовать", "тот же размер: удалить источник, иначе переименовать", "тот же размер: удалить источник, иначе спросить"})
            CheckBox1.Text = "копировать вместо переноса"
            CheckBox2.Text = "поверх других окон"
            CheckBox3.Text = "пропускать неподдерживаемые"
            CheckBox4.Text = "подгружать соседние"
            CheckBox5.Text = "действия с файлами в фоне"
            CheckBox6.Text = "удалять в корзину"
            CheckBox7.Text = "читать подкаталоги"
            CheckBox8.Text = "убирать скопированные из списка"
            CheckBox9.Text = "малая панель клавиш"
        Else
            ComboBox1.Items.AddRange(New Object() {"ask", "overwrite", "auto-rename", "same size: delete source, else rename", "same size: delete source, else ask"})
        End If

        ' Rows 0-9 are the keys 1-9 and 0, that is slots 1-10 of moveOnKey.
        Dim slot As Integer
        For slot = 1 To 10
            ' Slot Mod 10 labels slots 1-9 as themselves and slot 10 as "0", so row index r always
            ' holds slot r + 1.
            DataGridView1.Rows.Add((slot Mod 10).ToString, moveOnKey(slot))
        Next

        ' The items are added above before this line, because setting an index outside -1 to 4
        ' throws.
        ComboBox1.SelectedIndex = overWriteMode
        CheckBox1.Checked = copyMode
        CheckBox2.Checked = (GetSetting(appName, secName, "SetOnTop", "0") = "1")
        CheckBox3.Checked = skipNSFiles
        CheckBox4.Checked = preCashingIsEnabled
        CheckBox5.Checked = useThreadsForActions
        CheckBox6.Checked = flagDeleteToRecycle
        CheckBox7.Checked = readSubFolderToo
        CheckBox8.Checked = flagToExcludeCopyedFiles
        CheckBox9.Checked = numFormInSmallMode
        ' Setting CheckBox2.Checked raises no event when it stays False, so TopMost is set here as
        ' well.
        TopMost = CheckBox2.Checked
    End Sub

    Private Sub Form2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' With this forwarding, keys such as N still work while the table has focus.
        Form1.keybUse(e)
    End Sub

    ''' <summary>
    ''' A click on a key number sends the current file to that key's folder; a click on the folder
    ''' chooses a new one.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A click on the header row gives RowIndex -1, which is not a slot.
        If e.RowIndex < 0 Then Exit Sub
        Dim slot As Integer = e.RowIndex + 1
        If e.ColumnIndex = 0 Then
            ' Row 2 gives slot 3, the same action as pressing key 3.
            Form1.doKey(slot)
        Else
            Dim fd As New FolderBrowserDialog
            fd.SelectedPath = moveOnKey(slot)
            If fd.ShowDialog(Me) = DialogResult.OK Then
                ' The global and the cell change together; a cancelled dialog leaves both as they
                ' were.
                moveOnKey(slot) = fd.SelectedPath
                DataGridView1.Rows(e.RowIndex).Cells(1).Value = fd.SelectedPath
            End If
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        overWriteMode = ComboBox1.SelectedIndex
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        copyMode = CheckBox1.Checked
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        TopMost = CheckBox2.Checked
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        skipNSFiles = CheckBox3.Checked
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        preCashingIsEnabled = CheckBox4.Checked
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        useThreadsForActions = CheckBox5.Checked
    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        flagDeleteToRecycle = CheckBox6.Checked
    End Sub

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        readSubFolderToo = CheckBox7.Checked
    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        flagToExcludeCopyedFiles = CheckBox8.Checked
    End Sub

    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
        numFormInSmallMode = CheckBox9.Checked
    End Sub
End Class
