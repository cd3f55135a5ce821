''' <summary>
''' Asks the user how to settle a clash where the target file already exists, showing source and
''' target side by side with their times and sizes and proposing a free numbered name. It reads the
''' shared values nowSource, nowDest, lngRus, lastExistAction and repeatForAllMatches, and writes
''' back nowDest and repeatForAllMatches. Load needs nowSource and nowDest set first; it fills the
''' texts and info, then replaces nowDest with the suggested name. The choice leaves as
''' DialogResult, set by keybUse from a letter or function key matching the button captions.
''' </summary>
Public Class Form3
    Private Sub Form3_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' In the name box only the F keys and Esc answer; letters, digits and Del edit the name.
        If TextBox1.Focused AndAlso e.KeyCode <> Keys.Escape AndAlso (e.KeyCode < Keys.F1 OrElse e.KeyCode > Keys.F24) Then Exit Sub
        keybUse(e)
    End Sub

    ''' <summary>
    ''' Each key closes the form with one result: O/F2 OK (overwrite), R/F3 Retry (auto rename),
    ''' N/F6 Ignore (rename into the box's name, copied to nowDest first), D/F8/Del Abort (delete
    ''' source), Esc/C Cancel, L/F10 Yes (last action). Any other key does nothing.
    ''' </summary>
    Sub keybUse(ByVal e)
        Dim v = e.KeyCode
        If v = Keys.O OrElse v = Keys.F2 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf v = Keys.F3 OrElse v = Keys.R Then
            Me.DialogResult = Windows.Forms.DialogResult.Retry
            Me.Close()
        ElseIf v = Keys.F6 OrElse v = Keys.N Then
            nowDest = TextBox1.Text
            Me.DialogResult = Windows.Forms.DialogResult.Ignore
            Me.Close()
        ElseIf v = Keys.F8 OrElse v = Keys.D OrElse v = Keys.Delete Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        ElseIf v = Keys.Escape OrElse v = Keys.C Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf v = Keys.L OrElse v = Keys.F10 Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If
    End Sub

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If lngRus Then
            Me.Text = "Файл существует. Что выполнить: ?"
            Label1.Text = "Источник: " & nowSource
            Label2.Text = "Существует: " & nowDest
            Label5.Text = "Последнее действие (F10):"
            Button1.Text = "Перезаписать (F2)"
            Button2.Text = "автоПереименовать (F3)"
            Button3.Text = "Переименовать в (F6):"
            Button4.Text = "Удалить источник (F8)"
            Button5.Text = "Отмена"
            CheckBox1.Text = "Повторить это для всех совпадений в будущем"
            Button6.Text = "Нет действий"
        Else
            Me.Text = "File exist!. What do: ?"
            Label1.Text = "Source: " & nowSource
            Label2.Text = "Target: " & nowDest
            Label5.Text = "(L)ast action:"
            Button1.Text = "(O)verWrite"
            Button2.Text = "Auto(R)eName"
            Button3.Text = "Re(N)ame into:"
            Button4.Text = "(D)elete source"
            Button5.Text = "Cancel"
            CheckBox1.Text = "Repeat this for all matches in the future"
            Button6.Text = "No Action Before"
        End If

        ' lastExistAction codes map to captions: 1 Cancel, 2 overwrite, 3 auto rename, 4 rename, 5
        ' delete source; any other value keeps the "no action" caption.
        If lastExistAction = 1 Then
            Button6.Text = Button5.Text
        ElseIf lastExistAction = 2 Then
            Button6.Text = Button1.Text
        ElseIf lastExistAction = 3 Then
            Button6.Text = Button2.Text
        ElseIf lastExistAction = 4 Then
            Button6.Text = Button3.Text
        ElseIf lastExistAction = 5 Then
            Button6.Text = Button4.Text
        End If

        CheckBox1.Checked = repeatForAllMatches
        ' The same form opens for each clash: its keys answer it, not the name box of the last one.
        Me.ActiveControl = Button1
        PictureBox1.ImageLocation = nowSource
        PictureBox2.ImageLocation = nowDest
        Dim myExistFile As System.IO.FileInfo
        myExistFile = My.Computer.FileSystem.GetFileInfo(nowSource)
        Dim lng As Long

        Dim m1 As String = "LW: " & myExistFile.LastWriteTime.ToString
        m1 = m1 & " / Cr: " & myExistFile.CreationTime.ToString
        m1 = m1 & " / LA: " & myExistFile.LastAccessTime.ToString & " = "
        lng = myExistFile.Length
        ' A zero-length file gets a marked " 0 Kb!" so it stands out; otherwise the size is
        ' divided by 1000, so 2048 bytes shows as "2.048Kb.".
        If lng <> -1 Then
            If lng = 0 Then
                m1 = m1 & " 0 Kb!"
            Else
                m1 = m1 & "   " & (lng / 1000).ToString & "Kb."
            End If
        End If

        ' myExistFile now describes the target, and the name suggestion below is built from its
        ' folder, name and extension.
        myExistFile = My.Computer.FileSystem.GetFileInfo(nowDest)
        Dim m2 As String = "LW: " & myExistFile.LastWriteTime.ToString
        m2 = m2 & " / Cr: " & myExistFile.CreationTime.ToString
        m2 = m2 & " / LA: " & myExistFile.LastAccessTime.ToString & " = "
        lng = myExistFile.Length
        If lng <> -1 Then
            If lng = 0 Then
                m2 = m2 & " 0 Kb!"
            Else
                m2 = m2 & "   " & (lng / 1000).ToString & "Kb."
            End If
        End If
        Label3.Text = m1
        Label4.Text = m2

        ' now we suggest destination name:
        Dim n As String = ""
        Dim ext As String = myExistFile.Extension
        Dim shortName As String = myExistFile.Name
        ' Cuts the extension off the name, e.g. "pic.jpg" with ".jpg" gives "pic".
        shortName = shortName.Substring(0, Len(shortName) - Len(ext))
        Dim N1 As Integer
        ' Tries pic0.jpg, pic1.jpg and so on in the target's folder and stops at the first that
        ' does not exist; if all 10000 exist, n is left as the 9999 name.
        For N1 = 0 To 9999
            n = myExistFile.Directory.ToString & "\" & shortName & N1.ToString & ext
            myExistFile = My.Computer.FileSystem.GetFileInfo(n)
            If myExistFile.Exists = False Then
                Exit For
            End If
        Next
        TextBox1.Text = n
        ' The suggestion becomes nowDest even if the user never edits the box.
        nowDest = TextBox1.Text
        toResizeMe()
    End Sub

    Private Sub toResizeMe()
        ' Splits the width between the two pictures with a 10-pixel gap, e.g. width 820 gives 400
        ' each and the second starts 410 to the right of the first.
        Dim w0 As Integer = (Me.Width - 20) / 2
        PictureBox1.Width = w0
        PictureBox2.Width = w0
        PictureBox2.Left = PictureBox1.Left + w0 + 10
        Label2.Left = PictureBox2.Left


        Label3.Width = w0
        Label4.Width = w0
        Label4.Left = PictureBox2.Left

        ' The button panel stays pinned near the bottom, and the pictures take the height left
        ' above it and the info label.
        Panel1.Top = Me.Height - 130
        PictureBox1.Height = Me.Height - Panel1.Height - 35 - Label3.Height
        PictureBox2.Height = PictureBox1.Height
    End Sub

    Private Sub Form3_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        toResizeMe()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        nowDest = TextBox1.Text
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        nowDest = TextBox1.Text
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        repeatForAllMatches = CheckBox1.Checked
    End Sub
End Class
