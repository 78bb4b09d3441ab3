''' <summary>
''' Choosing each format entry stores it, and a new window must check that same entry alone and show
''' its first word, lowercased, on the button.
''' </summary>
Public Class FormatTests

    <Fact>
    Public Sub EachFormatChosenIsStoredAndCheckedAgainAtTheNextStart()
        Reset()
        Dim form = Start()
        Dim entries = form.ToolStripDropDownButton1.DropDownItems.OfType(Of ToolStripMenuItem)().Select(Function(item) item.Name).ToList()
        Assert.Equal(16, entries.Count)
        For Each name As String In entries
            Dim item = CType(form.ToolStripDropDownButton1.DropDownItems(name), ToolStripMenuItem)
            ' For example, an entry "MP3 ..." gives "mp3".
            Dim text As String = item.Text.Split(" "c)(0).ToLower()
            item.PerformClick()
            ' Start makes a new window, which reads the settings stored by the click.
            form = Start()
            item = CType(form.ToolStripDropDownButton1.DropDownItems(name), ToolStripMenuItem)
            Assert.True(item.Checked, name & " is not checked after a new start")
            Assert.Equal(text, form.ToolStripDropDownButton1.Text)
            Assert.Single(form.ToolStripDropDownButton1.DropDownItems.OfType(Of ToolStripMenuItem)().Where(Function(entry) entry.Checked))
        Next
    End Sub
End Class
