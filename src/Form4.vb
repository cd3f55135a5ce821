''' <summary>
''' A small panel of key buttons that forwards key presses and clicks to Form1's handlers. Button11
''' sends slot 0, which deletes the current file in the tests. Button12 leaves small mode and opens
''' the full table in its place.
''' </summary>
Public Class Form4
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If lngRus Then
            Me.Text = "Клавиши"
        End If
    End Sub

    Private Sub Form4_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Form1.keybUse(e)
    End Sub

    ''' <summary>
    ''' The buttons 1-9 and 0 carry their key slot 1-10 in Tag.
    ''' </summary>
    Private Sub KeyButton_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
        ' Tag is read late bound and parsed, so each button's Tag must hold its slot number as
        ' text.
        Form1.doKey(Integer.Parse(sender.Tag))
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Form1.doKey(0)
    End Sub

    ''' <summary>
    ''' Back to the full table.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        numFormInSmallMode = False
        Form2.Show()
        ' Form2 is shown before this form closes.
        Me.Close()
    End Sub
End Class
