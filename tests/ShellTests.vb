''' <summary>
''' Checks that the form hands paths on to be opened: the converted files folder from
''' ToolStripButton3, and the file behind a double-clicked row. Each test reads the log from Opened
''' once it appears.
''' </summary>
Public Class ShellTests

    <Fact>
    Public Sub OutputDirOpensTheConvertedFilesFolder()
        Dim log As String = Opened()
        Dim form = Start()
        form.ToolStripButton3.PerformClick()
        Assert.True(WaitFor(Function() File.Exists(log), 10))
        Assert.EndsWith(":\VelmeRel\AVC Professional\Converted files", File.ReadAllText(log).Trim())
    End Sub

    <Fact>
    Public Sub DoubleClickOnARowOpensThatFile()
        Dim log As String = Opened()
        Dim form = Start()
        Dim source As String = Clip("opened.avi")
        Drop(form, Clip("other.avi"), source)
        form.ListView1.Items(1).Selected = True
        ' OnDoubleClick is protected and is raised by reflection. Row 1 is selected, so the logged
        ' path must be opened.avi and not other.avi.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form.ListView1, {EventArgs.Empty})
        Assert.True(WaitFor(Function() File.Exists(log), 10))
        Assert.Equal(source, File.ReadAllText(log).Trim())
    End Sub
End Class
