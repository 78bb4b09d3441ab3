''' <summary>
''' Checks what start reads from and writes to the stored settings. From a reset state it saves the
''' defaults and shows the trial title. Stored choices come back as checked menu items and options,
''' and an overlay is kept only while its image copy exists.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartSavesTheDefaultsAndShowsTheTrialTitle()
        Reset()
        Dim form = Start()
        Assert.Equal("AVC Professional (Trial edition)", form.Text)
        Assert.True(form.LinkLabel2.Visible)
        Assert.Equal("MP3", GetSetting("VELMEREL", "AVC", "CT"))
        Assert.Equal("0", GetSetting("VELMEREL", "AVC", "OPTION1"))
        Assert.Equal("1", GetSetting("VELMEREL", "AVC", "OPTION2"))
        Assert.Equal("1", GetSetting("VELMEREL", "AVC", "OPTION3"))
        Assert.True(form.MP3ToolStripMenuItem.Checked)
        Assert.True(form.option2a.Checked)
        Assert.True(form.option3a.Checked)
        Assert.False(form.option4.Checked)
        Assert.True(File.Exists(Tmp & "/avcpro32/trial-edition.png"))
    End Sub

    <Fact>
    Public Sub StoredChoicesComeBackChecked()
        Reset()
        SaveSetting("VELMEREL", "AVC", "CT", "AVI")
        SaveSetting("VELMEREL", "AVC", "OPTION1", "1")
        SaveSetting("VELMEREL", "AVC", "OPTION2", "3")
        ' OPTION2V2 is not a check but the text put into ToolStripTextBox2.
        SaveSetting("VELMEREL", "AVC", "OPTION2V2", "2")
        SaveSetting("VELMEREL", "AVC", "OPTION3", "4")
        SaveSetting("VELMEREL", "AVC", "IMAGELINK", "/somewhere/logo.png")
        ' IMAGELINK names a path that is never created, so option4 stays checked because of this
        ' image.png under Tmp. The last test starts without it and loses the overlay.
        Using image As New Bitmap(8, 8)
            image.Save(Tmp & "/image.png", Imaging.ImageFormat.Png)
        End Using
        Dim form = Start()
        Assert.True(form.AVIToolStripMenuItem.Checked)
        Assert.Equal("avi", form.ToolStripDropDownButton1.Text)
        Assert.True(form.option1.Checked)
        Assert.True(form.option2c.Checked)
        Assert.Equal("2", form.ToolStripTextBox2.Text)
        Assert.True(form.option3d.Checked)
        Assert.True(form.option3.Checked)
        Assert.True(form.option4.Checked)
    End Sub

    <Fact>
    Public Sub AnOverlayWhoseImageIsGoneIsDropped()
        Reset()
        SaveSetting("VELMEREL", "AVC", "IMAGELINK", "/somewhere/logo.png")
        Dim form = Start()
        Assert.False(form.option4.Checked)
        Assert.Equal("", GetSetting("VELMEREL", "AVC", "IMAGELINK"))
    End Sub
End Class
