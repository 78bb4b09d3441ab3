' Restores saved conversion settings into the form when it loads, runs the "Start" button that
' sets up a conversion, and polls a progress file through Timer2 until the output is complete.
' Form1_Load reads registry values and turns each into checked menu items, option boxes and
' preview images. ToolStripButton1_Click resets the progress display, disables editing controls,
' restarts Timer3 and sets outputfolder. Timer2_Tick then reads "duration.txt" from the avcpro32
' temp folder, shows the percentage, and moves finished files into a folder named after sourcefile
' and outputfile. Label1 carries the last percentage from one tick to the next, and outputfolder,
' outputfile, sourcefile and canceling are shared with the rest of the class.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds PictureBox2 from the file PictureBox1 points at and applies one flip or rotation:
    ''' id 1 mirrors horizontally, 2 mirrors vertically, 3 turns 90 degrees clockwise and 4 turns
    ''' 270 degrees. Any other id leaves the image unrotated, and errors are skipped.
    ''' </summary>
    Private Sub transformimage(ByVal id)
        On Error Resume Next
        ' The image is loaded fresh from disk on each call, so repeated calls do not add rotations
        ' together.
        Dim bmp As Bitmap = Bitmap.FromFile(PictureBox1.ImageLocation)
        PictureBox2.Image = bmp
        If id = 1 Then
            bmp.RotateFlip(RotateFlipType.RotateNoneFlipX)
        End If
        If id = 2 Then
            bmp.RotateFlip(RotateFlipType.RotateNoneFlipY)
        End If
        If id = 3 Then
            bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If
        If id = 4 Then
            bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End If
        PictureBox2.Image = bmp
        ' The transformed preview is written to image0.png in the temp folder, and each call
        ' replaces the earlier file.
        PictureBox2.Image.Save(Environ("tmp") & "\image0.png")
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Creates the working folder that Timer2 reads duration.txt from and that the trial images
        ' are saved into below; if the folder already exists, the error is skipped.
        MkDir((Environ("tmp") & "\avcpro32"))
        LinkLabel2.Left = (Me.Width - LinkLabel2.Width)
        ' When image.png is missing from the temp folder, the stored image link is cleared, so
        ' option4 is not checked further down.
        If Dir(Environ("tmp") & "\image.png") = "" Then
            SaveSetting("VELMEREL", "AVC", "IMAGELINK", "")
        End If
        PictureBox1.ImageLocation = (Environ("tmp") & "\image.png")
        ' Both values come from the "T"/"N" registry section; tn decides the title below, and tn2
        ' is then replaced by a day count.
        tn = GetSetting("T", "N", "K")
        tn2 = GetSetting("T", "N", "D").ToString
        Dim ct As String
        Dim IML As String
        Dim option2v1 As String
        Dim option2v2 As String
        Dim option2v3 As String
        Dim opt3 As String
        Dim opt2 As String
        Dim opt1 As String
        Dim tn2g As String
        tn2g = ""
        ' DateDiff counts whole days from the stored value to now. For example, a stored date five
        ' days ago gives 5, which passes the "> 3" test below and restarts Timer7.
        tn2g = DateDiff("d", tn2, Now)
        tn2 = tn2g
        ' The two tests cover every value: only "1" gives the plain product name, and anything
        ' else, including an empty setting, adds the trial suffix and shows LinkLabel2.
        If tn <> "1" Then
            Me.Text = Application.ProductName & " (Trial edition)"
            LinkLabel2.Visible = True
        End If
        If tn = "1" Then
            Me.Text = Application.ProductName
        End If
        ' Five picture boxes are written as PNG files into avcpro32 on each load, overwriting
        ' earlier copies.
        PictureBox3.Image.Save(Environ("tmp") & "\avcpro32\trial-edition.png")
        PictureBox4.Image.Save(Environ("tmp") & "\avcpro32\trial-edition2.png")
        PictureBox5.Image.Save(Environ("tmp") & "\avcpro32\trial-edition3.png")
        PictureBox6.Image.Save(Environ("tmp") & "\avcpro32\trial-edition4.png")
        PictureBox7.Image.Save(Environ("tmp") & "\avcpro32\trial-edition5.png")
        ' Stopping before starting resets Timer7's interval count.
        If tn2 > 3 Then
            Timer7.Stop()
            Timer7.Start()
        End If
        On Error Resume Next
        ' An empty result means no image link was saved, which happens when image.png was missing
        ' above.
        IML = GetSetting("VELMEREL", "AVC", "IMAGELINK")
        If IML <> "" Then
            option4.Checked = True
        End If
        ct = GetSetting("VELMEREL", "AVC", "CT")
        option2v1 = GetSetting("VELMEREL", "AVC", "OPTION2V1")
        option2v2 = GetSetting("VELMEREL", "AVC", "OPTION2V2")
        option2v3 = GetSetting("VELMEREL", "AVC", "OPTION2V3")
        ' The three OPTION2V values are shown as they are, even when empty.
        ToolStripTextBox1.Text = option2v1
        ToolStripTextBox2.Text = option2v2
        ToolStripTextBox3.Text = option2v3
        opt2 = GetSetting("VELMEREL", "AVC", "OPTION2")
        opt3 = GetSetting("VELMEREL", "AVC", "OPTION3")
        opt1 = GetSetting("VELMEREL", "AVC", "OPTION1")
        ' A missing OPTION1 is stored as "0" so later loads find a value; any value other than "",
        ' "0" or "1" leaves option1 unchanged.
        If opt1 = "" Then
            SaveSetting("VELMEREL", "AVC", "OPTION1", "0")
            option1.Checked = False
        End If
        If opt1 = "0" Then
            option1.Checked = False
        End If
        If opt1 = "1" Then
            option1.Checked = True
        End If
        ' A missing OPTION2 is saved as "1" and checks option2a, which is the same result as the
        ' explicit "1" case further down.
        If opt2 = "" Then
            SaveSetting("VELMEREL", "AVC", "OPTION2", "1")
            option2a.Checked = True
        End If
        ' OPTION3 values 2 to 5 select option3b to option3e and rebuild the preview with
        ' transformimage ids 1 to 4. A missing value defaults to 1, which means no transform.
        If opt3 = "" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "1")
            option3a.Checked = True
        End If
        If opt3 = "1" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "1")
            option3a.Checked = True
        End If
        If opt3 = "2" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "2")
            option3b.Checked = True
            option3.Checked = True
            Call transformimage(1)
        End If
        If opt3 = "3" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "3")
            option3c.Checked = True
            option3.Checked = True
            Call transformimage(2)
        End If
        If opt3 = "4" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "4")
            option3d.Checked = True
            option3.Checked = True
            Call transformimage(3)
        End If
        If opt3 = "5" Then
            SaveSetting("VELMEREL", "AVC", "OPTION3", "5")
            option3e.Checked = True
            option3.Checked = True
            Call transformimage(4)
        End If
        ' A missing target format is saved as "MP3", and the mp3 branch below then marks the same
        ' item again.
        If ct = "" Then
            SaveSetting("VELMEREL", "AVC", "CT", "MP3")
            MP3ToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp3"
        End If
        ' Values 2 to 4 select option2b to option2d and also check the parent option2, while "1"
        ' selects option2a and leaves option2 alone.
        If opt2 = "1" Then
            SaveSetting("VELMEREL", "AVC", "OPTION2", "1")
            option2a.Checked = True
        End If
        If opt2 = "2" Then
            option2b.Checked = True
            option2.Checked = True
        End If
        If opt2 = "3" Then
            option2c.Checked = True
            option2.Checked = True
        End If
        If opt2 = "4" Then
            option2d.Checked = True
            option2.Checked = True
        End If
        ' Each stored format code checks one menu item and sets the button caption. The caption is
        ' what later code adds to output file names, so MP42, MP43 and MP44 all give "mp4".
        If ct = "MP3" Then
            MP3ToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp3"
        End If
        If ct = "AVI" Then
            AVIToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "avi"
        End If
        If ct = "WMV" Then
            WMVToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "wmv"
        End If
        If ct = "GIF" Then
            GIFToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "gif"
        End If
        If ct = "WAV" Then
            WAVToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "wav"
        End If
        If ct = "WMA" Then
            WMAToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "wma"
        End If
        If ct = "FLV" Then
            FLVToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "flv"
        End If
        If ct = "SWF" Then
            SWFToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "swf"
        End If
        If ct = "MOV" Then
            MOVToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mov"
        End If
        If ct = "3GP" Then
            GPToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "3gp"
        End If
        If ct = "MPG" Then
            MPGToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mpg"
        End If
        If ct = "MP4" Then
            MP4ToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp4"
        End If
        If ct = "JPG" Then
            JPGToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "jpg"
        End If
        If ct = "MP42" Then
            MP4WindowsPhoneToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp4"
        End If
        If ct = "MP43" Then
            MP4iPhoneToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp4"
        End If
        If ct = "MP44" Then
            MP4SonyPSPToolStripMenuItem.Checked = True
            ToolStripDropDownButton1.Text = "mp4"
        End If
        ' From here on, errors are no longer skipped and will stop Form1_Load.
        On Error GoTo 0
        ' Sends WM_CHANGEUISTATE to the ListView with UIS_SET and UISF_HIDEFOCUS, which hides the
        ' dotted focus rectangle on its items.
        Call SendMessage(ListView1.Handle, WM_CHANGEUISTATE, MakeLong(UIS_SET, UISF_HIDEFOCUS), 0)
        ' Fills ListBox4 with fifteen extension names; nothing clears it first, so a second run of
        ' this handler would add duplicates.
        ListBox4.Items.Add("avi")
        ListBox4.Items.Add("wmv")
        ListBox4.Items.Add("mp3")
        ListBox4.Items.Add("mp4")
        ListBox4.Items.Add("gif")
        ListBox4.Items.Add("wav")
        ListBox4.Items.Add("wma")
        ListBox4.Items.Add("flv")
        ListBox4.Items.Add("swf")
        ListBox4.Items.Add("3gp")
        ListBox4.Items.Add("mov")
        ListBox4.Items.Add("mpg")
        ListBox4.Items.Add("mkv")
        ListBox4.Items.Add("ts")
        ListBox4.Items.Add("m2ts")
    End Sub
    Private Sub ListBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox4.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Polls the converter's progress file once per tick. A number from 0 to 99 updates the
    ''' display, -1 cancels and reports a failure, and a tick that finds Label1 already at 100
    ''' finishes the job.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        Dim progress As String
        progress = ""
        ' While a cancel is in progress, ticks do nothing.
        If canceling = 1 Then Exit Sub
        If File.Exists(Environ("tmp") & "\avcpro32\duration.txt") = True Then
            Dim reader As StreamReader
            reader = New StreamReader(Environ("tmp") & "\avcpro32\duration.txt")
            progress = ""
            ' Every line is joined with a CRLF, so a one-line file "42" becomes "42" plus a line
            ' break before the checks below.
            Do While reader.Peek <> -1
                progress &= reader.ReadLine & vbCrLf
            Loop
            reader.Close()
            ' Text that is not numeric, or a value above 100, is ignored until a later tick.
            If IsNumeric(progress) = False Then Exit Sub
            If progress > 100 Then Exit Sub
            ' A "-1" anywhere in the text triggers the stop button's click handler and shows the
            ' first line of ListBox6 with the chosen format.
            If progress.IndexOf("-1") > -1 Then
                ToolStripButton22.PerformClick()
                MsgBox("There was a problem with the conversion." & vbCrLf & "Cannot convert your file to " & ToolStripDropDownButton1.Text & "." & vbCrLf & vbCrLf & ListBox6.Items.Item(0), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' This tests the value from the previous tick, not the one just read. A tick that
            ' reads 100 only stores it in Label1 through the Else branch, and the next tick
            ' finalizes.
            If FormatNumber(Label1.Text, 0) = 100 Then
                If File.Exists(outputfolder & "\temp\" & outputfile) Then
                    ' Label2 gets the output size in bytes, read before the file is moved.
                    Label2.Text = FileLen(outputfolder & "\temp\" & outputfile)
                    ' A single output file is renamed as "<source base>-<output base>.<chosen
                    ' format>" on the temp folder's drive, replacing an earlier result of that name.
                    ' For example, with tmp on D:, sourcefile "clip.mov", outputfile "a.mp4" and
                    ' format "mp4", the result is
                    ' "D:\VelmeRel\AVC Professional\Converted files\clip-a.mp4".
                    File.Delete(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\" & Path.GetFileNameWithoutExtension(sourcefile) & "-" & Path.GetFileNameWithoutExtension(outputfile) & "." & ToolStripDropDownButton1.Text.ToLower)
                    File.Move(outputfolder & "\temp\" & outputfile, Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\" & Path.GetFileNameWithoutExtension(sourcefile) & "-" & Path.GetFileNameWithoutExtension(outputfile) & "." & ToolStripDropDownButton1.Text.ToLower)
                Else
                    ' If no single output file exists, a folder with the same "<source>-<output>"
                    ' name is created, and every file left in the temp folder is moved into it,
                    ' replacing a file of the same name. Label2 then holds "-1" instead of a byte
                    ' count.
                    MkDir(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted Files\" & Path.GetFileNameWithoutExtension(sourcefile) & "-" & Path.GetFileNameWithoutExtension(outputfile))
                    ' Lists the files in the temp output folder, whose path comes from the "temp"
                    ' variable rather than "tmp".
                    Dim di As New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp")
                    Dim aryFi As IO.FileInfo() = di.GetFiles()
                    Dim fi As IO.FileInfo
                    For Each fi In aryFi
                        File.Delete(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted Files\" & Path.GetFileNameWithoutExtension(sourcefile) & "-" & Path.GetFileNameWithoutExtension(outputfile) & "\" & fi.Name)
                        File.Move(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp\" & fi.Name, Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted Files\" & Path.GetFileNameWithoutExtension(sourcefile) & "-" & Path.GetFileNameWithoutExtension(outputfile) & "\" & fi.Name)
                    Next fi
                    Label2.Text = "-1"
                End If
                ' Timer2 stops polling here, and Timer1 is restarted from zero.
                Timer2.Stop()
                Timer1.Stop()
                Timer1.Start()
                ' Deletes every file left in the temp output folder and then the folder itself, so
                ' the next conversion begins with an empty temp folder.
                Dim di0 As New IO.DirectoryInfo(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp")
                Dim aryFi0 As IO.FileInfo() = di0.GetFiles()
                Dim fi0 As IO.FileInfo
                For Each fi0 In aryFi0
                    File.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp\" & fi0.Name)
                Next fi0
                IO.Directory.Delete(Split(Environ("temp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted files\temp")
                Exit Sub
            Else
                ' A value that does not fit the progress bar's range is skipped, while Label1
                ' still keeps the text.
                On Error Resume Next
                Label1.Text = progress
                ToolStripProgressBar1.Value = Label1.Text
                On Error GoTo 0
            End If
            ' For a GIF source, no percentage is shown, only the "Converting to" line.
            Dim percenttext As String = "(" & FormatNumber(Label1.Text, 0) & "%)"
            If Path.GetExtension(ListBox2.Items(0)).ToLower = ".gif" Then
                percenttext = ""
            End If
            ' Only the first ListView row is updated, using the first entries of ListBox2 and
            ' ListBox3.
            ListView1.Items(0).Text = "  >>> " & ListBox3.Items(0).ToString & " -- Converting to " & ToolStripDropDownButton1.Text & "... " & percenttext
        End If
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Starts a conversion of the queued items. If the title differs from the plain product name
    ''' and tn2 is above 7, it shows Form2 and starts nothing.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Me.Text <> "AVC Professional" AndAlso tn2 > 7 Then
            Form2.ShowDialog()
            Exit Sub
        End If
        ' If image.png has gone since the form loaded, the stored image link and option4 are
        ' cleared before converting.
        If Dir(Environ("tmp") & "\image.png") = "" Then
            SaveSetting("VELMEREL", "AVC", "IMAGELINK", "")
            option4.Checked = False
        End If
        ' With an empty list, nothing below runs, and converting and outputfolder keep their
        ' earlier values.
        If ListView1.Items.Count > 0 Then
            converting = 1
            For i = 0 To ListView1.Items.Count - 1
                ListView1.Items(i).Selected = False
            Next i
            ' Label1 is reset to 0 so that Timer2's test for 100 cannot see the previous job's
            ' final value.
            Label1.Text = 0
            Dim percenttext As String = "(" & FormatNumber(Label1.Text, 0) & "%)"
            If Path.GetExtension(ListBox2.Items(0)).ToLower = ".gif" Then
                percenttext = ""
            End If
            ListView1.Items(0).Text = "  >>> " & ListBox3.Items(0).ToString & " -- Converting to " & ToolStripDropDownButton1.Text & "... " & percenttext
            ' Timer3 is stopped and then started, so its interval counts from now.
            Timer3.Stop()
            Timer3.Start()
            ' Editing, format and start controls are disabled and the stop button is enabled while
            ' the job runs.
            DeleteToolStripMenuItem.Enabled = False
            ToolStripProgressBar1.Visible = True
            ToolStripStatusLabel1.Visible = False
            ToolStripButton22.Enabled = True
            ToolStripButton2.Enabled = False
            SelectAllToolStripMenuItem.Enabled = False
            ToolStripButton1.Enabled = False
            ToolStripDropDownButton1.Enabled = False
            ToolStripDropDownButton2.Enabled = False
            ' Timer2 expects the converter's output under outputfolder & "\temp\", on the same drive
            ' as tmp.
            outputfolder = Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted Files\"
        End If
    End Sub
#Region " Windows Form Designer generated code "

#End Region

End Class
