''' <summary>
''' Checks both answers to the uninstall question. No leaves the window, the converted files folder
''' and unins.exe in place. Yes deletes the converted files, hides the window and removes the
''' install folder.
''' </summary>
Public Class UninstallTests

    <Fact>
    Public Sub NoLeavesEverything()
        Dim form = Start()
        Answer("Uninstall AVC Professional", Sub(box) Press(box, "No"))
        form.UninstallAVCProToolStripMenuItem.PerformClick()
        Assert.True(form.Visible)
        Assert.True(Directory.Exists(Converted))
        Assert.True(File.Exists(Installed & "/unins.exe"))
    End Sub

    <Fact>
    Public Sub YesDeletesConvertedFilesRunsTheUninstallerAndCloses()
        Dim form = Start()
        File.WriteAllText(Converted & "/earlier.mp3", "")
        Try
            Answer("Uninstall AVC Professional", Sub(box) Press(box, "Yes"))
            form.UninstallAVCProToolStripMenuItem.PerformClick()
            ' Closing hides the window and starts Timer5, which would end this whole process.
            form.Timer5.Stop()
            Assert.False(form.Visible)
            Assert.False(Directory.Exists(Converted))
            ' The install folder goes away only after the click returns, so the test waits up to
            ' 10 for it. Finally runs the install stub so later tests find the install again.
            Assert.True(WaitFor(Function() Not Directory.Exists(Installed), 10))
        Finally
            Run(Top & "/stubs/install", Environ("AVC_ROOT"))
        End Try
    End Sub
End Class
