' Runs a queue of file conversions and keeps four lists in step by index: ListView1 holds the
' visible rows, and ListBox2, ListBox6 and ListBox3 hold the matching per-row data. Row 0 is
' always the item being converted. Timer1 watches for the output file. When it is complete, Timer1
' drops row 0 from every list, deletes the scratch files in the avcpro32 temp folder and restarts
' Timer3, which kills the helper processes and calls startconversion for the new row 0. The stop
' button sets canceling and leaves the same teardown, plus emptying a temp subfolder, to Timer4.
' Timer5 does a last cleanup and ends the program. The format menu writes its choice both to a
' saved setting and to ToolStripDropDownButton1's text, which Timer1 then uses as the output
' extension.
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.IO
Imports System
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label2 holds a byte count as text. When it is "-1", both checks are skipped and the current
    ''' row is finished on this tick. Otherwise the tick returns early until the output file exists
    ''' and its length, as text, equals Label2 exactly. For example, Label2 "1048576" against a file
    ''' of 1048576 bytes goes on to the finish.
    ''' </summary>
    Private Sub Timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Any failing step is skipped and the next line runs. This covers FileLen on a missing or
        ' locked file and indexing item 0 of a list that has just become empty.
        On Error Resume Next

        If Label2.Text <> "-1" Then
            ' Only the drive letter is taken from the temp path. With temp on D:, the file checked
            ' is D:\VelmeRel\AVC Professional\Converted files\<sourcefile name>-<outputfile
            ' name>.<lowercased format>.
            If System.IO.File.Exists(Split(Environ("tmp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\" + System.IO.Path.GetFileNameWithoutExtension(sourcefile) + "-" + System.IO.Path.GetFileNameWithoutExtension(outputfile) + "." + ToolStripDropDownButton1.Text.ToLower) = False Then Exit Sub
        End If

        ' The empty Then branch lets "-1" fall straight through. Any other value reaches the
        ' finish only when the lengths match.
        If Label2.Text = "-1" Then
        Else
            Dim filelen As Long
            filelen = FileSystem.FileLen(Split(Environ("tmp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\" + System.IO.Path.GetFileNameWithoutExtension(sourcefile) + "-" + System.IO.Path.GetFileNameWithoutExtension(outputfile) + "." + ToolStripDropDownButton1.Text.ToLower)
            If filelen.ToString = Label2.Text Then Else Exit Sub
        End If


1:
        ' Timer1 is stopped before the queue moves on, so a later tick cannot finish the same row
        ' a second time.
        Timer1.Stop()

        ' All three scratch files are removed again in the Else branch and in Timer3. Each
        ' deletion is guarded by File.Exists, so the repeats do nothing once a file is gone.
        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\progress.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\progress.txt")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\run.bat") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\run.bat")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\duration.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\duration.txt")
        End If

        Dim percenttext As String

        ' Index 0 is removed from all four lists together, which keeps them aligned, and the next
        ' queued item becomes index 0.
        ListView1.Items.RemoveAt(0)
        ListBox2.Items.RemoveAt(0)
        ListBox6.Items.RemoveAt(0)
        ListBox3.Items.RemoveAt(0)
        Label1.Text = 0

        ' Label1 was just set to 0, so this gives "(0%)", since FormatNumber here uses no decimal
        ' places.
        percenttext = "(" & FormatNumber(Label1.Text, 0) & "%)"
        ' A ".gif" source shows no percentage. With an empty queue, Items.Item(0) throws and the
        ' line is skipped, leaving "(0%)".
        If System.IO.Path.GetExtension(ListBox2.Items.Item(0)).ToLower = ".gif" Then percenttext = ""

        ' The new row 0 reads, for example, "  >>> clip -- Converting to mp3... (0%)". The stop
        ' button later splits on these markers. This runs before the empty-queue check, so with no
        ' rows left it errors and is skipped.
        ListView1.Items.Item(0).Text = "  >>> " & ListBox3.Items.Item(0).ToString & " -- Converting to " & ToolStripDropDownButton1.Text & "... " & percenttext
        Label2.Text = 0

        ' An empty queue ends the run and clears both processing and converting. Otherwise only
        ' processing is cleared, and Timer3 starts the next item.
        If ListView1.Items.Count = 0 Then
            ToolStripStatusLabel1.Text = "Conversion completed successfully."
            ToolStripProgressBar1.Visible = False
            ToolStripStatusLabel1.Visible = True
            ToolStripProgressBar1.Value = 0
            processing = 0 : converting = 0
            ToolStripButton22.Enabled = False
            ToolStripDropDownButton1.Enabled = True
            ToolStripDropDownButton2.Enabled = True
            Panel5.Visible = True
            Label3.Visible = True
        Else
            ToolStripProgressBar1.Value = 0
            processing = 0

            If System.IO.File.Exists(Environ("tmp") + "\avcpro32\progress.txt") Then
                FileSystem.Kill(Environ("tmp") + "\avcpro32\progress.txt")
            End If

            If System.IO.File.Exists(Environ("tmp") + "\avcpro32\run.bat") Then
                FileSystem.Kill(Environ("tmp") + "\avcpro32\run.bat")
            End If

            If System.IO.File.Exists(Environ("tmp") + "\avcpro32\duration.txt") Then
                FileSystem.Kill(Environ("tmp") + "\avcpro32\duration.txt")
            End If


            ' Stopping before starting restarts Timer3's interval, so the next conversion begins
            ' one full interval from now.
            Timer3.Stop()
            Timer3.Start()
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    ''' <summary>
    ''' Stops itself first, so each Start gives exactly one run. It kills the helper executables and
    ''' clears leftover scratch files before startconversion works on the new row 0.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Stop()

        On Error Resume Next
        TerminateProcess("c.exe")
        TerminateProcess("read.exe")
        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\progress.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\progress.txt")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\run.bat") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\run.bat")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\duration.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\duration.txt")
        End If


        startconversion()

    End Sub

    ''' <summary>
    ''' Asks WMI for Win32_Process entries with this exact name and terminates each one. When
    ''' nothing matches, the loop runs zero times. Errors from the query or from Terminate are
    ''' ignored.
    ''' </summary>
    Private Sub TerminateProcess(ByVal app_exe As String)

        On Error Resume Next

        Dim process As Object
        ' Backslashes are doubled and quotes escaped to form a valid WQL string literal. For
        ' example, a'b.exe becomes a\'b.exe.
        For Each process In GetObject("winmgmts:").ExecQuery("Select Name from Win32_Process Where Name = '" & Replace(Replace(app_exe, "\", "\\"), "'", "\'") & "'")
            process.Terminate()
        Next
    End Sub

    ''' <summary>
    ''' The current row is the only one selected and is mirrored into ListBox1 with the usual
    ''' two-space prefix, so remove and delete act on it right after stopping.
    ''' </summary>
    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton22.Click

        Dim fili As Integer
        For fili = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(fili).Selected = False
        Next

        ListView1.Items.Item(0).Selected = True
        ListBox1.Items.Clear()

        ListBox1.Items.Add("  " & ListBox3.Items.Item(0))

        ToolStripButton2.Enabled = True

        DeleteToolStripMenuItem.Enabled = True
        converting = 0

        ' All three timers are stopped so no pending advance fires. Timer4 is then started alone,
        ' so the process kills and file cleanup run on its next tick rather than inside this
        ' click.
        Timer2.Stop()
        Timer3.Stop()
        Timer4.Stop()

        Timer4.Start()

        canceling = 1


        Dim temp As String
        ' The first split takes what follows the "  >>> " marker and the second cuts at " -- ".
        ' For example, "  >>> clip -- Converting to mp3... (40%)" yields "clip", which becomes the
        ' row's plain text again.
        temp = Split(Split(ListView1.Items(0).ToString, "  >>> ")(1), " -- ")(0)

        ListView1.Items(0).Text = "  " & temp

        ToolStripButton22.Enabled = False
        ToolStripButton1.Enabled = True
        ToolStripDropDownButton1.Enabled = True
        ToolStripDropDownButton2.Enabled = True
        SelectAllToolStripMenuItem.Enabled = True


        ToolStripStatusLabel1.Text = "Conversion stopped."
        ToolStripProgressBar1.Visible = False
        ToolStripStatusLabel1.Visible = True
        ToolStripProgressBar1.Value = 0
        processing = 0

    End Sub

    ''' <summary>
    ''' One-shot teardown after a stop. It kills the helpers, deletes the scratch files, then
    ''' deletes each file in the Converted files\temp folder before deleting the folder. The files
    ''' go first because Directory.Delete without a recursive flag needs an empty folder. The drive
    ''' letter comes from TEMP. If the folder is missing, GetFiles throws and the rest is skipped
    ''' under On Error.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick

        Timer4.Stop()

        On Error Resume Next

        TerminateProcess("c.exe")
        TerminateProcess("read.exe")
        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\progress.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\progress.txt")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\run.bat") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\run.bat")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\duration.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\duration.txt")
        End If


        Dim di As New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp")
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            File.Delete(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp\" + fi.Name)
        Next

        Directory.Delete(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp")

    End Sub

    ''' <summary>
    ''' Last cleanup: it kills the helpers, deletes the five trial-edition images and the scratch
    ''' files, and empties and removes the temp subfolder. End then stops the whole program at once.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        Timer5.Stop()

        TerminateProcess("c.exe")
        TerminateProcess("read.exe")

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\trial-edition.png") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\trial-edition.png")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\trial-edition2.png") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\trial-edition2.png")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\trial-edition3.png") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\trial-edition3.png")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\trial-edition4.png") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\trial-edition4.png")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\trial-edition5.png") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\trial-edition5.png")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\progress.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\progress.txt")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\run.bat") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\run.bat")
        End If

        If System.IO.File.Exists(Environ("tmp") + "\avcpro32\duration.txt") Then
            FileSystem.Kill(Environ("tmp") + "\avcpro32\duration.txt")
        End If

        ' This part runs without On Error Resume Next, so the folder's existence is checked before
        ' it is enumerated.
        If System.IO.Directory.Exists(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp") = True Then

            Dim di As New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp")
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                File.Delete(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp\" + fi.Name)
            Next

            Directory.Delete(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files\temp")

        End If

        ' RmDir removes only an empty folder. Its error is ignored, and normal error handling is
        ' restored before End.
        On Error Resume Next
        RmDir(Environ("tmp") + "\avcpro32")
        On Error GoTo 0

        End

    End Sub

    ''' <summary>
    ''' Clears every format item, so that after a format handler checks its own item exactly one
    ''' stays checked.
    ''' </summary>
    Private Sub uncheckall()
        MP3ToolStripMenuItem.Checked = False
        AVIToolStripMenuItem.Checked = False
        WMVToolStripMenuItem.Checked = False
        GIFToolStripMenuItem.Checked = False
        WAVToolStripMenuItem.Checked = False
        WMAToolStripMenuItem.Checked = False
        FLVToolStripMenuItem.Checked = False
        SWFToolStripMenuItem.Checked = False
        MOVToolStripMenuItem.Checked = False
        GPToolStripMenuItem.Checked = False
        MP4ToolStripMenuItem.Checked = False
        MPGToolStripMenuItem.Checked = False
        JPGToolStripMenuItem.Checked = False
        MP4WindowsPhoneToolStripMenuItem.Checked = False
        MP4iPhoneToolStripMenuItem.Checked = False
        MP4SonyPSPToolStripMenuItem.Checked = False

    End Sub

    Private Sub uncheckdurations()
        option2a.Checked = False
        option2b.Checked = False
        option2c.Checked = False
        option2d.Checked = False
    End Sub

    ''' <summary>
    ''' Each format handler saves the uppercase code under key CT and shows the lowercase form.
    ''' Timer1 lowercases this button text and uses it as the output extension, for example "mp3".
    ''' </summary>
    Private Sub MP3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MP3ToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MP3")
        MP3ToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mp3"

    End Sub

    Private Sub AVIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AVIToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "AVI")
        AVIToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "avi"
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the ListBox6 entry at the selected row's index with the shell's default handler. With
    ''' nothing selected, SelectedItems(0) throws and the line is skipped.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        Process.Start(Me.ListBox6.Items.Item(ListView1.SelectedItems(0).Index))
    End Sub

    ''' <summary>
    ''' Selection changes are ignored while converting is 1. Otherwise the selected rows' texts are
    ''' mirrored into ListBox1 and the remove, delete and select-all commands are enabled to match.
    ''' </summary>
    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp

        If converting = 1 Then Exit Sub
        Dim c As String = ""
        Dim m As Integer
        ' The count is held as a string. The numeric comparisons below depend on VB's implicit
        ' conversion, so "3" equals a count of 3.
        c = ListView1.SelectedItems.Count.ToString

        If c = 0 Then ListBox1.Items.Clear()

        If c > 0 Then
            ToolStripButton2.Enabled = True

            DeleteToolStripMenuItem.Enabled = True
            ListBox1.Items.Clear()
            For m = 0 To (ListView1.SelectedItems.Count - 1)
                ListBox1.Items.Add(ListView1.SelectedItems.Item(m).SubItems(0).Text)

            Next
        Else
            ToolStripButton2.Enabled = False

            DeleteToolStripMenuItem.Enabled = False

        End If

        ' Select All is disabled only when every row is already selected, for example 3 of 3.
        If c = ListView1.Items.Count Then
            SelectAllToolStripMenuItem.Enabled = False
        Else
            SelectAllToolStripMenuItem.Enabled = True

        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Selected row indices are gathered into ListBox5 in ascending order. Each removal shifts
    ''' later rows down by one, so the k-th removal subtracts k. For example, with rows 1 and 3
    ''' selected, the loop removes row 1 and then row 3 - 1 = 2.
    ''' </summary>
    Private Sub ToolStripButton2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim x As Integer
        Dim delta As Long
        For x = 0 To ListView1.Items.Count - 1
            If ListView1.Items.Item(x).Selected = True Then ListBox5.Items.Add(x)
        Next

        delta = -1
        Do
            delta = delta + 1
            ListView1.Items.RemoveAt((ListBox5.Items(0) - delta))
            ListBox2.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox6.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox3.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox5.Items.RemoveAt(0)

            If ListView1.Items.Count = 0 Then
                SelectAllToolStripMenuItem.Enabled = False
                ToolStripButton1.Enabled = False
            End If

        Loop Until ListBox5.Items.Count = 0

        ListBox1.Items.Clear()
        ListBox5.Items.Clear()

        ' The list is made one pixel narrower when it shows a vertical scroll bar.
        If IsVerticalScrollBarVisible(ListView1) = False Then
            ListView1.Width = Me.Width - 8
        Else
            ListView1.Width = Me.Width - 9
        End If

        ' The first remaining row is reselected and mirrored into ListBox1, so the next remove
        ' acts on it. An empty queue disables both removal commands instead.
        If ListView1.Items.Count > 0 Then
            ListView1.Items.Item(0).Selected = True
            ListBox1.Items.Clear()
            ListBox1.Items.Add(ListView1.SelectedItems(0).SubItems(0).Text)
        Else
            ToolStripButton2.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
        End If

    End Sub



    Private Sub ListBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        Dim x As Integer
        Dim y As Integer
        Dim delta As Long
        For y = 0 To ListBox3.Items.Count - 1
            For x = 0 To ListBox1.Items.Count - 1
                ' ListBox1 entries carry a two-space prefix, so the queue name is padded the same
                ' way before comparing. Of a name queued twice only the selected copies match, and
                ' each row is taken once.
                If ListBox1.Items.Item(x) = ("  " & ListBox3.Items.Item(y)) AndAlso ListView1.Items.Item(y).Selected Then
                    ListBox5.Items.Add(y)
                    Exit For
                End If
            Next
        Next

        delta = -1
        Do
            delta = delta + 1
            ' This uses the same shift correction as the remove button, which holds because
            ' ListBox5 is ascending: the rows are visited in queue order.
            ListView1.Items.RemoveAt((ListBox5.Items(0) - delta))
            ListBox2.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox6.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox3.Items.RemoveAt(ListBox5.Items(0) - delta)
            ListBox5.Items.RemoveAt(0)

            ' Once the queue is empty there is nothing to select or convert, so those commands are
            ' turned off.
            If ListView1.Items.Count = 0 Then
                SelectAllToolStripMenuItem.Enabled = False
                ToolStripButton1.Enabled = False
            End If

        Loop Until ListBox5.Items.Count = 0

        ListBox1.Items.Clear()
        ListBox5.Items.Clear()

        If IsVerticalScrollBarVisible(ListView1) = False Then
            ListView1.Width = Me.Width - 8
        Else
            ListView1.Width = Me.Width - 9
        End If

        If ListView1.Items.Count > 0 Then
            ListView1.Items.Item(0).Selected = True
            ListBox1.Items.Clear()
            ListBox1.Items.Add(ListView1.SelectedItems(0).SubItems(0).Text)
        Else
            ToolStripButton2.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' ListBox1 gets every queue name with the two-space prefix that the delete handler compares
    ''' against, and then every row is selected.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        SelectAllToolStripMenuItem.Enabled = False
        ToolStripButton2.Enabled = True
        DeleteToolStripMenuItem.Enabled = True
        ListBox1.Items.Clear()
        For k = 0 To (ListView1.Items.Count - 1)
            ListBox1.Items.Add("  " & ListBox3.Items.Item(k))

        Next
        For m = 0 To (ListView1.Items.Count - 1)
            ListView1.Items.Item(m).Selected = True
        Next
        ' WM_CHANGEUISTATE with UIS_SET and UISF_HIDEFOCUS asks the list to hide its focus
        ' indicator.
        SendMessage(ListView1.Handle, WM_CHANGEUISTATE, MakeLong(UIS_SET, UISF_HIDEFOCUS), 0)

    End Sub

    ''' <summary>
    ''' Opens the Converted files folder on the drive taken from TEMP. Failures are ignored.
    ''' </summary>
    Private Sub ToolStripButton3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        On Error Resume Next
        Process.Start(Split(Environ("temp"), ":")(0) + ":\VelmeRel\AVC Professional\Converted files")

    End Sub

    ''' <summary>
    ''' Keeps Panel5 16 pixels below the toolbar. Both branches of the scroll-bar check set the same
    ''' width.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Panel5.Top = ToolStrip1.Height + 16
        ToolStrip1.Width = Me.Width - 15
        If IsVerticalScrollBarVisible(ListView1) = False Then
            ListView1.Width = Me.Width - 0
        Else
            ListView1.Width = Me.Width - 0
        End If


    End Sub

    Private Sub ToolStripDropDownButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click, ToolStripDropDownButton2.Click

    End Sub


    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' One-shot. It shows Form2 modally unless tn is "1".
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        Timer7.Stop()

        If tn <> "1" Then Form2.ShowDialog()

    End Sub


    Private Sub WMVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMVToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "WMV")
        WMVToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "wmv"
    End Sub


    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


End Class
