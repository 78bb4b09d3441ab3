Imports System.IO

''' <summary>
''' Sets the image laid over the video. Form1 reads it from tmp as image.png, keeps its source in
''' IMAGELINK and checks option4 while it is set; image0.png is rebuilt from it through the
''' checked transform.
''' </summary>
Public Class Form3

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Images (*.png;*.jpg;*.jpeg;*.bmp;*.gif)|*.png;*.jpg;*.jpeg;*.bmp;*.gif"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Using bmp As New Bitmap(OpenFileDialog1.FileName)
            bmp.Save(Environ("tmp") & "\image.png", Imaging.ImageFormat.Png)
        End Using
        SaveSetting("VELMEREL", "AVC", "IMAGELINK", OpenFileDialog1.FileName)
        Form1.option4.Checked = True
        ' The checked transform's own Click rebuilds image0.png from the new image.
        For Each item As ToolStripMenuItem In Form1.option3.DropDownItems
            If item.Checked Then item.PerformClick()
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If File.Exists(Environ("tmp") & "\image.png") Then Kill(Environ("tmp") & "\image.png")
        SaveSetting("VELMEREL", "AVC", "IMAGELINK", "")
        Form1.option4.Checked = False
    End Sub
End Class
