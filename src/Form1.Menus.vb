' Holds the main form's menu and link handlers, which queue source files, record the chosen output
' type and options, and remove the program's folders. Picked files go through addfiles, which
' checks each extension against ListBox4 and rejects duplicates by short path. Accepted files are
' added to four parallel lists, so one index refers to the same file in every list. Each choice is
' written at once with SaveSetting under keys CT, OPTION1, OPTION2, OPTION2V1 to OPTION2V3 and
' OPTION3. The flip handlers call transformimage straight away, and Timer6 applies it again once
' from the checked item.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows a multi-select file dialog and appends each picked file of a supported kind to the
    ''' queue, skipping files already queued.
    ''' </summary>
    Private Sub addfiles()
        ' The dialog accepts any file; the check for a supported kind happens afterwards against
        ' ListBox4, so unsupported picks are reported rather than hidden.
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        Dim i As Integer
        Dim iresult As Long
        Dim dupeitem, supported As String, x As Integer, xx As Integer
        iresult = OpenFileDialog1.ShowDialog
        ' Closing the dialog leaves the queue and panels untouched.
        If iresult = DialogResult.Cancel Then
            Exit Sub
        End If
        ' These changes happen once the dialog is accepted, even if every picked file later turns
        ' out to be unsupported or already queued.
        unhighlightlist()
        Panel5.Visible = False
        Label3.Visible = False

        supported = "0"
        ' Each picked file gets two checks in turn: whether its kind is supported, and then, only
        ' if it is, whether it is already queued.
        For i = 0 To OpenFileDialog1.FileNames.Length - 1
            supported = "0"
            For x = 0 To ListBox4.Items.Count - 1
                ' The extension is lowercased and its dot removed before comparing, so "Clip.MP4"
                ' gives "mp4" and matches a ListBox4 entry "mp4"; a file with no extension gives
                ' an empty string.
                If ListBox4.Items(x) = IO.Path.GetExtension(OpenFileDialog1.FileNames(i)).ToLower.Replace(".", "") Then
                    supported = "1"
                End If
            Next

            If supported = "1" Then
                dupeitem = "0"
                ' Duplicates are found by comparing the value GetShortPath returns with the same
                ' form stored in ListBox2, not by display name, so two different files with the
                ' same name can both be queued.
                For xx = 0 To ListBox2.Items.Count - 1
                    If ListBox2.Items(xx) = GetShortPath(OpenFileDialog1.FileNames(i)) Then
                        dupeitem = "1"
                    End If
                Next
                If dupeitem = "0" Then
                    ' The four lists grow together, one entry each per accepted file: ListView1
                    ' gets the file name with two leading spaces, ListBox2 the short path,
                    ' ListBox6 the full path and ListBox3 the name Dir gives for the short path.
                    ' Code that removes entries must keep these indexes aligned.
                    ListView1.Items.Add("  " & Dir(OpenFileDialog1.FileNames(i)))
                    ListBox2.Items.Add(GetShortPath(OpenFileDialog1.FileNames(i)))
                    ListBox6.Items.Add(OpenFileDialog1.FileNames(i))
                    ListBox3.Items.Add(Dir(GetShortPath(OpenFileDialog1.FileNames(i))))
                    ' The start button is turned on only when processing is 0; while it is
                    ' nonzero, adding files leaves the button as it was.
                    If processing = 0 Then
                        ToolStripButton1.Enabled = True
                    End If
                End If
            End If
            ' Each unsupported file gets its own message box, so picking three unsupported files
            ' shows three boxes, and the loop still goes on to the files after them.
            If supported = "0" Then
                MsgBox("Unsupported file:" & vbCrLf & vbCrLf & Dir(OpenFileDialog1.FileNames(i)), MsgBoxStyle.Critical)
            End If
        Next i
        ' Select all is only ever enabled here, never disabled, and only once at least one row
        ' exists.
        If ListView1.Items.Count > 0 Then
            SelectAllToolStripMenuItem.Enabled = True
        End If
        ' The list is one pixel narrower when its vertical scroll bar shows: a form 800 pixels
        ' wide gives 792 without the bar and 791 with it.
        If IsVerticalScrollBarVisible(ListView1) = False Then
            ListView1.Width = Me.Width - 8
        Else
            ListView1.Width = Me.Width - 9
        End If
        ListView1.Focus()
    End Sub
    Private Sub AddFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesToolStripMenuItem.Click
        addfiles()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        addfiles()
    End Sub

    ''' <summary>
    ''' Each output type item follows the same steps: uncheckall first, then the choice is saved
    ''' under CT, the item is checked and the drop-down button shows the lowercase extension.
    ''' Checking after uncheckall keeps that call from clearing the new check.
    ''' </summary>
    Private Sub GIFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GIFToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "GIF")
        GIFToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "gif"
    End Sub

    Private Sub WAVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WAVToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "WAV")
        WAVToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "wav"
    End Sub

    Private Sub WMAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMAToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "WMA")
        WMAToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "wma"
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.Close()
    End Sub

    Private Sub AboutAVCProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAVCProToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub FLVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FLVToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "FLV")
        FLVToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "flv"
    End Sub

    Private Sub SWFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SWFToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "SWF")
        SWFToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "swf"
    End Sub

    Private Sub MOVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOVToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MOV")
        MOVToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mov"
    End Sub

    Private Sub GPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "3GP")
        GPToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "3gp"
    End Sub

    Private Sub MPGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MPGToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MPG")
        MPGToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mpg"
    End Sub

    Private Sub MP4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MP4ToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MP4")
        MP4ToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mp4"
    End Sub

    ''' <summary>
    ''' OPTION2 values 1 to 4 stand for option2a to option2d. Unlike the text box handlers, this
    ''' choice clears the parent option2 check.
    ''' </summary>
    Private Sub option2a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option2a.Click
        uncheckdurations()
        SaveSetting("VELMEREL", "AVC", "OPTION2", "1")
        option2a.Checked = True
        option2.Checked = False
    End Sub

    ''' <summary>
    ''' Clicking this item does nothing; option2b is checked only when Enter is pressed in
    ''' ToolStripTextBox1 with a number in it.
    ''' </summary>
    Private Sub option2b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option2b.Click

    End Sub


    Private Sub option2c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option2c.Click

    End Sub

    Private Sub option2d_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option2d.Click

    End Sub

    ''' <summary>
    ''' The check mark is toggled here by hand, and the saved OPTION1 value follows the new state:
    ''' "1" when checked, "0" when cleared.
    ''' </summary>
    Private Sub option1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option1.Click
        If option1.Checked = True Then
            SaveSetting("VELMEREL", "AVC", "OPTION1", "0")
            option1.Checked = False
        Else
            SaveSetting("VELMEREL", "AVC", "OPTION1", "1")
            option1.Checked = True
        End If
    End Sub

    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        ' On Error Resume Next turns the Long assignment into a number test: text that won't
        ' convert sets Err.Number and skips ahead, so the If passes only for numbers. " 30 "
        ' passes and is saved as "30"; "abc" fails and nothing is saved; "3.6" converts without
        ' error and is saved as "3.6".
        On Error Resume Next
        If e.KeyValue = Keys.Enter Then
            Dim test As Long = ToolStripTextBox1.Text.Trim()
            If Err.Number = 0 Then
                SaveSetting("VELMEREL", "AVC", "OPTION2V1", ToolStripTextBox1.Text.Trim())
                ToolStripTextBox1.Text = ToolStripTextBox1.Text.Trim()
                ' The value is saved first, then OPTION2 becomes "2", and the checks are set after
                ' uncheckdurations so that call cannot clear them.
                option2.HideDropDown()

                SaveSetting("VELMEREL", "AVC", "OPTION2", "2")
                uncheckdurations()
                option2b.Checked = True
                option2.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as ToolStripTextBox1, but the number goes to OPTION2V2, OPTION2 becomes "3" and
    ''' option2c is checked.
    ''' </summary>
    Private Sub ToolStripTextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox2.KeyDown
        On Error Resume Next
        If e.KeyValue = Keys.Enter Then
            Dim test As Long = ToolStripTextBox2.Text.Trim()
            If Err.Number = 0 Then
                SaveSetting("VELMEREL", "AVC", "OPTION2V2", ToolStripTextBox2.Text.Trim())
                ToolStripTextBox2.Text = ToolStripTextBox2.Text.Trim()
                option2.HideDropDown()

                SaveSetting("VELMEREL", "AVC", "OPTION2", "3")
                uncheckdurations()
                option2c.Checked = True
                option2.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps again, with OPTION2V3, OPTION2 "4" and option2d.
    ''' </summary>
    Private Sub ToolStripTextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox3.KeyDown
        On Error Resume Next
        If e.KeyValue = Keys.Enter Then
            Dim test As Long = ToolStripTextBox3.Text.Trim()
            If Err.Number = 0 Then
                SaveSetting("VELMEREL", "AVC", "OPTION2V3", ToolStripTextBox3.Text.Trim())
                ToolStripTextBox3.Text = ToolStripTextBox3.Text.Trim()
                option2.HideDropDown()

                SaveSetting("VELMEREL", "AVC", "OPTION2", "4")
                uncheckdurations()
                option2d.Checked = True
                option2.Checked = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' OPTION3 stores the flip choice as the transformimage argument plus one: transformimage(1) is
    ''' saved as "2".
    ''' </summary>
    Private Sub option3b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3b.Click
        ' The image is transformed before the menu changes. All five flip items are set by hand so
        ' that only this one stays checked, and the parent option3 shows a check for every choice
        ' except option3a.
        transformimage(1)
        option3a.Checked = False
        option3b.Checked = True
        option3c.Checked = False
        option3d.Checked = False
        option3e.Checked = False
        option3.Checked = True
        SaveSetting("VELMEREL", "AVC", "OPTION3", "2")
    End Sub

    Private Sub option3c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3c.Click
        ' transformimage(2) is saved as OPTION3 "3".
        transformimage(2)
        option3a.Checked = False
        option3b.Checked = False
        option3c.Checked = True
        option3d.Checked = False
        option3e.Checked = False
        option3.Checked = True
        SaveSetting("VELMEREL", "AVC", "OPTION3", "3")
    End Sub

    ''' <summary>
    ''' Clicking the parent item does nothing; only its sub-items change the flip setting.
    ''' </summary>
    Private Sub option3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3.Click

    End Sub

    Private Sub option3a_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3a.Click
        ' option3a passes 0 to transformimage, is saved as "1" and is the only flip choice that
        ' clears the parent option3 check.
        transformimage(0)
        option3a.Checked = True
        option3b.Checked = False
        option3c.Checked = False
        option3d.Checked = False
        option3e.Checked = False
        option3.Checked = False
        SaveSetting("VELMEREL", "AVC", "OPTION3", "1")
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click

    End Sub
    Private Sub ToolStripTextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.Click

    End Sub
    Private Sub ToolStripTextBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.Click

    End Sub
    ''' <summary>
    ''' Same steps as the other output types, with CT "JPG".
    ''' </summary>
    Private Sub JPGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JPGToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "JPG")
        JPGToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "jpg"
    End Sub

    Private Sub option3d_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3d.Click
        ' transformimage(3) is saved as OPTION3 "4".
        transformimage(3)
        option3a.Checked = False
        option3b.Checked = False
        option3c.Checked = False
        option3d.Checked = True
        option3e.Checked = False
        option3.Checked = True
        SaveSetting("VELMEREL", "AVC", "OPTION3", "4")
    End Sub

    Private Sub option3e_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3e.Click
        ' transformimage(4) is saved as OPTION3 "5".
        transformimage(4)
        option3a.Checked = False
        option3b.Checked = False
        option3c.Checked = False
        option3d.Checked = False
        option3e.Checked = True
        option3.Checked = True
        SaveSetting("VELMEREL", "AVC", "OPTION3", "5")
    End Sub

    Private Sub option4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option4.Click
        Form3.ShowDialog()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The timer is stopped first, so each Start gives one tick that calls transformimage again for
    ''' the checked flip item. Nothing is applied when option3a is checked, since it stands for
    ''' transformimage(0).
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        Timer6.Stop()
        If option3b.Checked = True Then
            transformimage(1)
        End If

        If option3c.Checked = True Then
            transformimage(2)
        End If

        If option3d.Checked = True Then
            transformimage(3)
        End If

        If option3e.Checked = True Then
            transformimage(4)
        End If
    End Sub
    ''' <summary>
    ''' The three MP4 device items save CT values MP42, MP43 and MP44 but all label the button
    ''' "mp4", so only the saved CT value tells them apart from plain MP4.
    ''' </summary>
    Private Sub MP4WindowsPhoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MP4WindowsPhoneToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MP42")
        MP4WindowsPhoneToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mp4"
    End Sub

    Private Sub MP4iPhoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MP4iPhoneToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MP43")
        MP4iPhoneToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mp4"
    End Sub

    Private Sub MP4SonyPSPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MP4SonyPSPToolStripMenuItem.Click
        uncheckall()
        SaveSetting("VELMEREL", "AVC", "CT", "MP44")
        MP4SonyPSPToolStripMenuItem.Checked = True
        ToolStripDropDownButton1.Text = "mp4"
    End Sub

    Private Sub UninstallAVCProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UninstallAVCProToolStripMenuItem.Click
        ' With On Error Resume Next, a delete that fails because of a missing or locked file is
        ' skipped, and the steps go on to start the uninstaller and close the form.
        On Error Resume Next
        Dim answer As String = MsgBox("Would you like to uninstall AVC Professional from your computer?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Uninstall AVC Professional")
        If answer = vbYes Then

            ' Only the drive letter of TEMP is kept: for TEMP "C:\Temp", Split gives "C", and the
            ' folder becomes "C:\VelmeRel\...".
            Dim folder As String = Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files"
            ' Passing True deletes the folder together with everything under it. The steps that
            ' follow go over the same tree file by file: the files in its temp subfolder, that
            ' subfolder, then the folder's own files and the folder itself.
            IO.Directory.Delete(folder, True)


            Dim di As New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp")
            Dim aryFi() As IO.FileInfo = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                IO.File.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp\" & fi.Name)
            Next
            IO.Directory.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp")
            di = New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files")
            aryFi = di.GetFiles()
            For Each fi In aryFi
                IO.File.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\" & fi.Name)
            Next
            IO.Directory.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files")

            ' The uninstaller path is built from the drive letter of TMP rather than TEMP. Shell
            ' returns once the program starts, so the form closes without waiting for it.
            Shell(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\unins.exe", AppWinStyle.NormalFocus)
            Me.Close()
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Form2.ShowDialog()
    End Sub

End Class
