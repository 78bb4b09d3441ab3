''' <summary>
''' A modal dialog that beeps when it loads. Button1 opens a web page in the default browser and
''' Button3 closes the dialog. Button2 moves the form up, makes it taller to show TextBox1 and puts
''' the caret at the end of the text.
''' </summary>
Public Class Form2

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Process.Start("http://www.media-vendor.example/buy.asp")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2 turns itself off first, so the dialog can only be enlarged once and cannot be
        ' moved up another 127 pixels.
        Button2.Enabled = False
        Button1.Top = 373
        Button2.Top = 373
        Button3.Top = 373
        Me.Top = Me.Top - 127
        Me.Height = 435
        TextBox1.Visible = True
        TextBox1.SelectionStart = Len(TextBox1.Text)
        TextBox1.SelectionLength = 1
        TextBox1.Focus()
    End Sub
End Class
