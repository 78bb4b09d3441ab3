Public Class QueueTests

    <Fact>
    Public Sub ADroppedFileIsQueuedOnceAndFoldersAreSkipped()
        Dim form = Start()
        Dim source As String = Clip("dropped.avi")
        Drop(form, source)
        Drop(form, source, Tmp & "/clips")
        Assert.Equal(1, form.ListView1.Items.Count)
        Assert.Equal("  dropped.avi", form.ListView1.Items(0).Text)
        Assert.Equal(source, form.ListBox2.Items(0))
        Assert.Equal(source, form.ListBox6.Items(0))
        Assert.Equal("dropped.avi", form.ListBox3.Items(0))
        Assert.True(form.ToolStripButton1.Enabled)
    End Sub
End Class
