''' <summary>
''' Options are set the way a user sets them, by typing and pressing Enter or by clicking, and the
''' stored settings and check marks are read back. A transform also rewrites tmp/image0.png from
''' image.png.
''' </summary>
Public Class OptionTests

    ''' <summary>Types text in the box and presses Enter, as a user would.</summary>
    Shared Sub Commit(ByVal box As ToolStripTextBox, ByVal text As String)
        box.Text = text
        ' OnKeyDown is protected, so it is invoked on the box's inner TextBox through reflection.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box.TextBox, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub RestrictDurationStoresANumberCommittedWithEnterAndRefusesAnEmptyBox()
        Reset()
        Dim form = Start()
        ' The spaces are trimmed, and committing box 2 stores OPTION2 "3" and checks option2c and
        ' its parent.
        Commit(form.ToolStripTextBox2, " 2 ")
        Assert.Equal("2", GetSetting("VELMEREL", "AVC", "OPTION2V2"))
        Assert.Equal("3", GetSetting("VELMEREL", "AVC", "OPTION2"))
        Assert.True(form.option2c.Checked)
        Assert.True(form.option2.Checked)
        Assert.False(form.option2a.Checked)

        ' An empty box stores "" but leaves the earlier choice, "3", in force.
        Commit(form.ToolStripTextBox3, "")
        Assert.Equal("", GetSetting("VELMEREL", "AVC", "OPTION2V3"))
        Assert.Equal("3", GetSetting("VELMEREL", "AVC", "OPTION2"))
        Assert.False(form.option2d.Checked)
        Assert.True(form.option2c.Checked)

        form.option2a.PerformClick()
        Assert.Equal("1", GetSetting("VELMEREL", "AVC", "OPTION2"))
        Assert.False(form.option2.Checked)
    End Sub

    <Fact>
    Public Sub ATransformIsStoredAndTurnsTheOverlayImage()
        Reset()
        Using image As New Bitmap(40, 20)
            ' The red pixel marks the top-left corner.
            image.SetPixel(0, 0, Color.Red)
            image.Save(Tmp & "/image.png", Imaging.ImageFormat.Png)
        End Using
        Dim form = Start()
        form.option3e.PerformClick()
        Assert.Equal("5", GetSetting("VELMEREL", "AVC", "OPTION3"))
        Assert.True(form.option3e.Checked AndAlso form.option3.Checked AndAlso Not form.option3a.Checked)
        ' Turned left, so that turning the video right sets it upright: the top-left corner is now
        ' at the bottom left.
        Using image As New Bitmap(Tmp & "/image0.png")
            ' Turning a 40x20 image a quarter turn makes it 20x40, and its (0, 0) moves to (0,
            ' 39).
            Assert.Equal(New Size(20, 40), image.Size)
            Assert.Equal(Color.Red.ToArgb, image.GetPixel(0, 39).ToArgb)
        End Using
    End Sub
End Class
