''' <summary>
''' Covers how files enter and leave the conversion queue. Add files and drops put a row in
''' ListView1, and ListBox2, ListBox3 and ListBox6 hold that file's path, name and path at the same
''' index. Unsupported files and folders bring a message and add nothing, and a path already queued
''' is skipped. Deleting selected rows removes the same indexes from the list and from each hidden
''' list.
''' </summary>
Public Class QueueTests

    ''' <summary>Raises the list's MouseUp, as a user does after selecting rows with the mouse.</summary>
    Shared Sub MouseUp(ByVal form As avcpro32.Form1)
        ' Setting Selected in code raises no mouse event, so the tests call this after selecting
        ' and before deleting.
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.ListView1, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    <Fact>
    Public Sub AddFilesQueuesThePickedFilesOnce()
        Dim form = Start()
        Dim one As String = Clip("picked1.avi"), two As String = Clip("picked2.avi")
        Pick(one, two)
        form.AddFilesToolStripMenuItem.PerformClick()
        ' Picking picked2.avi again adds no second row, because that path is already queued.
        Pick(two)
        form.AddFilesToolStripMenuItem.PerformClick()
        ' Each row shows the file name after two spaces, while ListBox6 keeps the full paths in
        ' the same order.
        Assert.Equal({"  picked1.avi", "  picked2.avi"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))
        Assert.Equal({one, two}, form.ListBox6.Items.Cast(Of String))
        Assert.True(form.ToolStripButton1.Enabled)
        Assert.True(form.SelectAllToolStripMenuItem.Enabled)

        ' A file of a kind that is not converted is refused with a message.
        Dim message As Func(Of String) = Nothing
        Answer("Open", Sub(dialog)
                           ' Shown is taken inside the handler, before Open confirms notes.txt, so
                           ' message() returns the text of the box that follows.
                           message = Shown()
                           Open(dialog, {Notes()})
                       End Sub)
        form.AddFilesToolStripMenuItem.PerformClick()
        Assert.Equal("Unsupported file:" & vbCrLf & vbCrLf & "notes.txt", message())
        Assert.Equal(2, form.ListView1.Items.Count)
    End Sub

    Shared Function Notes() As String
        Directory.CreateDirectory(Tmp & "/clips")
        File.WriteAllText(Tmp & "/clips/notes.txt", "notes")
        Return Tmp & "/clips/notes.txt"
    End Function

    <Fact>
    Public Sub ADroppedFileIsQueuedOnceAndFoldersAreSkipped()
        Dim form = Start()
        Dim source As String = Clip("dropped.avi")
        Drop(form, source)
        Dim message As Func(Of String) = Shown()
        ' This drops the same path again together with a folder. The folder brings the message and
        ' the repeated file adds nothing, so one row remains.
        Drop(form, source, Tmp & "/clips")
        Assert.StartsWith("Unsupported file:", message())
        message = Shown()
        Drop(form, Notes())
        Assert.Equal("Unsupported file:" & vbCrLf & vbCrLf & "notes.txt", message())
        Assert.Equal(1, form.ListView1.Items.Count)
        Assert.Equal("  dropped.avi", form.ListView1.Items(0).Text)
        ' ListBox2 and ListBox6 hold the full path and ListBox3 holds the bare name, each at the
        ' row's index.
        Assert.Equal(source, form.ListBox2.Items(0))
        Assert.Equal(source, form.ListBox6.Items(0))
        Assert.Equal("dropped.avi", form.ListBox3.Items(0))
        Assert.True(form.ToolStripButton1.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRowsAndKeepsTheHiddenListsInStep()
        Dim form = Start()
        Dim files As String() = {Clip("r0.avi"), Clip("r1.avi"), Clip("r2.avi"), Clip("r3.avi")}
        Drop(form, files)
        form.ListView1.Items(0).Selected = True
        form.ListView1.Items(2).Selected = True
        MouseUp(form)
        ' With rows 0 and 2 of r0 to r3 selected, only r1 and r3 remain, and each hidden list
        ' drops the same two indexes.
        form.ToolStripButton2.PerformClick()
        Assert.Equal({"  r1.avi", "  r3.avi"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))
        Assert.Equal({files(1), files(3)}, form.ListBox2.Items.Cast(Of String))
        Assert.Equal({files(1), files(3)}, form.ListBox6.Items.Cast(Of String))
        Assert.Equal({"r1.avi", "r3.avi"}, form.ListBox3.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub EditDeleteRemovesTheSelectedRowOfANameQueuedTwiceAndSelectAllEmptiesTheQueue()
        Dim form = Start()
        ' The copy in clips/copy has the same name as files(0), so a0.avi is queued twice under
        ' different paths.
        Dim files As String() = {Clip("a0.avi"), Clip("a1.avi"), Tmp & "/clips/copy/a0.avi"}
        Directory.CreateDirectory(Tmp & "/clips/copy")
        File.Copy(files(0), files(2), True)
        Drop(form, files)
        form.ListView1.Items(2).Selected = True
        MouseUp(form)
        ' Only row 2, the copy, goes and the first a0.avi row stays, so removal follows the
        ' selected row and not the name.
        form.DeleteToolStripMenuItem.PerformClick()
        Assert.Equal({files(0), files(1)}, form.ListBox6.Items.Cast(Of String))
        Assert.Equal({"  a0.avi", "  a1.avi"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))

        Drop(form, files(2))
        ' After the copy is queued again, selecting all and deleting empties every list and
        ' disables ToolStripButton1 and Delete.
        form.SelectAllToolStripMenuItem.PerformClick()
        form.DeleteToolStripMenuItem.PerformClick()
        Assert.Equal(0, form.ListView1.Items.Count)
        Assert.Equal(0, form.ListBox2.Items.Count + form.ListBox3.Items.Count + form.ListBox6.Items.Count)
        Assert.False(form.ToolStripButton1.Enabled)
        Assert.False(form.DeleteToolStripMenuItem.Enabled)
    End Sub
End Class
