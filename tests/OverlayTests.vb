''' <summary>
''' Checks the image-over-video option from start to finish. Choosing a bitmap saves its path and
''' checks option4. Removing it in the dialog deletes the copy, clears the setting and unchecks the
''' option.
''' </summary>
Public Class OverlayTests

    <Fact>
    Public Sub Form3SetsAndRemovesTheImageOverVideo()
        Reset()
        Dim logo As String = Tmp & "/logo.bmp"
        Using image As New Bitmap(40, 20)
            ' Only pixel (0, 0) is red, so where it ends up in each saved copy shows whether that
            ' copy was mirrored.
            image.SetPixel(0, 0, Color.Red)
            image.Save(logo, Imaging.ImageFormat.Bmp)
        End Using
        Dim form = Start()
        form.option3b.PerformClick()
        ChooseOverlay(form, logo)
        Assert.Equal(logo, GetSetting("VELMEREL", "AVC", "IMAGELINK"))
        Assert.True(form.option4.Checked)
        Using image As New Bitmap(Tmp & "/image.png")
            Assert.Equal(Color.Red.ToArgb, image.GetPixel(0, 0).ToArgb)
        End Using
        ' Flipped horizontally, as the checked transform asks.
        Using image As New Bitmap(Tmp & "/image0.png")
            ' Mirroring across a width of 40 maps x to 40 - 1 - x, so the red pixel at x = 0 lands
            ' at 39.
            Assert.Equal(Color.Red.ToArgb, image.GetPixel(39, 0).ToArgb)
        End Using

        Answer("Add image over video", Sub(dialog)
                                           Press(dialog, "Remove")
                                           Press(dialog, "Close")
                                       End Sub)
        form.option4.PerformClick()
        Assert.False(File.Exists(Tmp & "/image.png"))
        Assert.Equal("", GetSetting("VELMEREL", "AVC", "IMAGELINK"))
        Assert.False(form.option4.Checked)
    End Sub
End Class
