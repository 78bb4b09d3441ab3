''' <summary>
''' Opens About from the Help menu and checks the title of the window that appears.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub AboutOpensFromTheHelpMenu()
        Dim form = Start()
        Dim shown As String = Nothing
        Answer("About", Sub(about)
                            shown = about.Text
                            Press(about, "OK")
                        End Sub)
        form.AboutAVCProToolStripMenuItem.PerformClick()
        Assert.Equal("About AVC Professional", shown)
    End Sub
End Class
