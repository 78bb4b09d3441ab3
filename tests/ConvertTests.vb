''' <summary>
''' Each test starts from cleared settings, opens the main window and drives it as a user would:
''' clips are dropped on it, Convert is pressed and the test pumps messages until the status label
''' reports the outcome. Options are chosen beforehand through the stored CT, OPTION2 and OPTION3
''' settings, which Start reads. ffmpeg and ffprobe then inspect what appeared under Converted
''' files, and the /proc scan checks whether the encoder is still running.
''' </summary>
Public Class ConvertTests

    ''' <summary>Queues the files, presses Convert and waits until the queue is done.</summary>
    Shared Sub Convert(ByVal form As avcpro32.Form1, ByVal ParamArray files As String())
        Drop(form, files)
        form.ToolStripButton1.PerformClick()
        ' WaitFor pumps messages for up to its default 60 seconds, so the window keeps working
        ' while the test waits.
        Assert.True(WaitFor(Function() form.ToolStripStatusLabel1.Text = "Conversion completed successfully."))
    End Sub

    ''' <summary>What the conversion of the source made in Converted files.</summary>
    Shared Function Result(ByVal source As String) As String
        ' Single throws on zero or several matches of "<name>-*", so a missing or duplicated
        ' result fails the test; the entry may be a folder, as the JPG test shows.
        Return Directory.GetFileSystemEntries(Converted, Path.GetFileNameWithoutExtension(source) & "-*").Single()
    End Function

    ''' <summary>The video's first frame.</summary>
    Shared Function Frame(ByVal video As String) As Bitmap
        ' -y overwrites the frame.png of an earlier call, and -frames:v 1 keeps only the first
        ' frame.
        Run("ffmpeg", "-v error -y -i """ & video & """ -frames:v 1 """ & Tmp & "/frame.png""")
        Using image As New Bitmap(Tmp & "/frame.png")
            ' The copy lets the file's Bitmap be disposed at End Using, so the next call can
            ' overwrite frame.png.
            Return New Bitmap(image)
        End Using
    End Function

    Shared Function Bright(ByVal image As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        ' GetBrightness is lightness from 0 to 1: white gives 1 and black 0, so 0.8 separates the
        ' white marks from the black clip.
        Return image.GetPixel(x, y).GetBrightness() > 0.8
    End Function

    Shared Function Seconds(ByVal media As String) As Double
        ' ffprobe prints only the duration, for example "3.000000"; Val reads it as 3, and empty
        ' output gives 0.
        Return Val(Run("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & media & """"))
    End Function

    <Fact>
    Public Sub TwoQueuedFilesConvertOneAfterTheOther()
        Reset()
        Dim form = Start()
        Dim one As String = Clip("one.avi"), two As String = Clip("two.avi")
        Drop(form, one, two)
        form.ToolStripButton1.PerformClick()
        ' The encoder's command goes into run.bat, and c.exe writes into Converted files\temp.
        Assert.True(WaitFor(Function() File.Exists(Tmp & "/avcpro32/run.bat")))
        Assert.True(WaitFor(Function() Directory.Exists(Converted & "/temp") AndAlso Directory.GetFiles(Converted & "/temp").Length > 0))
        Assert.True(WaitFor(Function() form.ToolStripStatusLabel1.Text = "Conversion completed successfully."))
        ' With settings cleared, each result is named after its source with a dash and digits, and
        ' ends in .mp3.
        Assert.Matches("^one-\d+\.mp3$", Path.GetFileName(Result(one)))
        Assert.Matches("^two-\d+\.mp3$", Path.GetFileName(Result(two)))
        ' The 3 s clip should keep its length, within a small encoder margin.
        Assert.InRange(Seconds(Result(two)), 2.9, 3.2)
        ' A conversion that succeeds empties the queue.
        Assert.Equal(0, form.ListView1.Items.Count)
    End Sub

    <Fact>
    Public Sub TheTrialWatermarkShowsInTheBottomRightCornerOfVideo()
        Reset()
        SaveSetting("VELMEREL", "AVC", "CT", "AVI")
        Dim form = Start()
        Dim source As String = Clip("watermark.avi")
        Convert(form, source)
        Using image As Bitmap = Frame(Result(source))
            Assert.False(Bright(image, 10, 10))
            ' The clip is 320x240: (226, 201) lies near the bottom right corner, where the
            ' watermark is expected, and (10, 10) is far from it.
            Assert.True(Bright(image, 226, 201))
        End Using
    End Sub

    <Fact>
    Public Sub JpgGivesAFolderOfFrames()
        Reset()
        SaveSetting("VELMEREL", "AVC", "CT", "JPG")
        Dim form = Start()
        Dim source As String = Clip("frames.avi")
        Convert(form, source)
        Assert.NotEmpty(Directory.GetFiles(Result(source), "image*.jpg"))
        ' The temp folder is gone once the JPG conversion finishes.
        Assert.False(Directory.Exists(Converted & "/temp"))
    End Sub

    <Fact>
    Public Sub RestrictDurationShortensTheOutput()
        Reset()
        SaveSetting("VELMEREL", "AVC", "OPTION2", "2")
        SaveSetting("VELMEREL", "AVC", "OPTION2V1", "1")
        Dim form = Start()
        Dim source As String = Clip("short.avi")
        Convert(form, source)
        ' OPTION2 "2", with a 1 in OPTION2V1, should give about one second of the 3 s clip.
        Assert.InRange(Seconds(Result(source)), 0.9, 1.2)

        ' Text typed in a box, and not a number, stops the conversion before the encoder starts.
        Drop(form, Clip("typed.avi"))
        For Each box As ToolStripTextBox In {form.ToolStripTextBox1, form.ToolStripTextBox2}
            ' Commit first stores a valid 2 and chooses this box; the text then becomes "two"
            ' without Enter, so the box holds something that is not a number when Convert is
            ' pressed.
            OptionTests.Commit(box, "2")
            box.Text = "two"
            ' Nothing means the message has not shown yet, so WaitFor can tell it apart from
            ' False.
            Dim started As Boolean? = Nothing
            ' Every title starts with "", so this answers the first window other than the main
            ' one.
            Answer("", Sub(message)
                           started = File.Exists(Tmp & "/avcpro32/run.bat")
                           Press(message, "OK")
                       End Sub)
            form.ToolStripButton1.PerformClick()
            Assert.True(WaitFor(Function() started.HasValue))
            Assert.False(started.Value)
            Assert.Equal("Conversion stopped.", form.ToolStripStatusLabel1.Text)
            Assert.True(form.ToolStripButton1.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub AnEarlierResultOfTheSameNameIsReplaced()
        Reset()
        Dim form = Start()
        Dim source As String = Clip("again.avi")
        ' An earlier result under each name that a conversion started in the next minute takes.
        For second As Integer = 0 To 59
            Dim moment As Date = Now.AddSeconds(second)
            ' The name is day, month, the year's last two digits, hour, minute and second,
            ' unpadded: day 5, month 3, year 24, 9:07:03 gives "again-5324973.mp3".
            File.WriteAllText(Converted & "/again-" & moment.Day & moment.Month & Mid(moment.Year, 3, 2) & moment.Hour & moment.Minute & moment.Second & ".mp3", "earlier")
        Next
        Convert(form, source)
        ' Each earlier file holds 7 bytes ("earlier"), so exactly one longer file means one
        ' earlier result was replaced by the conversion.
        Dim result As String = Directory.GetFiles(Converted, "again-*").Single(Function(name) New FileInfo(name).Length > 7)
        Assert.InRange(Seconds(result), 2.9, 3.2)
    End Sub

    <Fact>
    Public Sub FlipHorizontallyFlipsThePicture()
        Reset()
        SaveSetting("VELMEREL", "AVC", "CT", "AVI")
        SaveSetting("VELMEREL", "AVC", "OPTION3", "2")
        Dim form = Start()
        ' The white box covers the left 80 of the 320 columns; after flipping, the white should be
        ' at x = 310 and not at x = 10.
        Dim source As String = Clip("flip.avi", ",drawbox=x=0:y=0:w=80:h=240:color=white:t=fill")
        Convert(form, source)
        Using image As Bitmap = Frame(Result(source))
            Assert.False(Bright(image, 10, 10))
            Assert.True(Bright(image, 310, 10))
        End Using
    End Sub

    <Fact>
    Public Sub AnImageSetThroughForm3IsLaidOverTheVideo()
        Reset()
        SaveSetting("VELMEREL", "AVC", "CT", "AVI")
        Dim logo As String = Tmp & "/white.bmp"
        Using image As New Bitmap(40, 20)
            Graphics.FromImage(image).Clear(Color.White)
            image.Save(logo, Imaging.ImageFormat.Bmp)
        End Using
        Dim form = Start()
        ChooseOverlay(form, logo)
        Dim source As String = Clip("overlay.avi")
        Convert(form, source)
        Using image As Bitmap = Frame(Result(source))
            ' The 40x20 white image sits at the top left: (10, 10) falls inside it and (60, 10)
            ' outside it, on black.
            Assert.True(Bright(image, 10, 10))
            Assert.False(Bright(image, 60, 10))
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoMediaEndsInTheErrorMessage()
        Reset()
        Dim form = Start()
        Dim source As String = Tmp & "/clips/nomedia.avi"
        Directory.CreateDirectory(Tmp & "/clips")
        ' The file has a media extension, but its content is text.
        File.WriteAllText(source, "no media")
        ' Shown arms its answer before Convert, so it also catches a message box that opens later.
        Dim message As Func(Of String) = Shown()
        Drop(form, source)
        form.ToolStripButton1.PerformClick()
        Assert.True(WaitFor(Function() message() IsNot Nothing))
        Assert.Contains("There was a problem with the conversion", message())
        Assert.Equal("Conversion stopped.", form.ToolStripStatusLabel1.Text)
        ' A file that fails stays in the queue, with two spaces before its name.
        Assert.Equal("  nomedia.avi", form.ListView1.Items(0).Text)
        Assert.True(form.ToolStripButton1.Enabled)
    End Sub

    ''' <summary>Whether a running process names the file in its command line.</summary>
    Shared Function Running(ByVal name As String) As Boolean
        For Each folder As String In Directory.GetDirectories("/proc")
            Try
                ' A folder whose process ends during the scan throws IOException and is skipped.
                If File.ReadAllText(folder & "/cmdline").Contains(name) Then Return True
            Catch ex As IOException
            End Try
        Next
        Return False
    End Function

    <Fact>
    Public Sub StopEndsTheConversionAndClearsTheTempFolder()
        Reset()
        Dim form = Start()
        ' 45 minutes of sound: the encoder is still at work, for many seconds, when Stop is pressed.
        Dim source As String = Tmp & "/clips/stopped.wav"
        Directory.CreateDirectory(Tmp & "/clips")
        ' 4000 samples a second for 2700 s, at one byte each in pcm_u8, is 10,800,000 bytes of
        ' sound.
        Run("ffmpeg", "-v error -y -f lavfi -i sine=sample_rate=4000 -t 2700 -c:a pcm_u8 """ & source & """")
        Drop(form, source)
        form.ToolStripButton1.PerformClick()
        Assert.True(WaitFor(Function() Directory.Exists(Converted & "/temp") AndAlso Directory.GetFiles(Converted & "/temp").Length > 0))
        ' The encoder must still be running, or Stop would have nothing to end.
        Assert.True(Running(source))
        ' ToolStripButton22 is the Stop button.
        form.ToolStripButton22.PerformClick()
        Assert.Equal("Conversion stopped.", form.ToolStripStatusLabel1.Text)
        Assert.Equal("  stopped.wav", form.ListView1.Items(0).Text)
        Assert.True(WaitFor(Function() Not Directory.Exists(Converted & "/temp"), 5))
        Assert.True(WaitFor(Function() Not Running(source), 5))
        ' Waiting 3 more seconds checks that no stopped-* result appears late.
        Pump(3000)
        Assert.Empty(Directory.GetFileSystemEntries(Converted, "stopped-*"))
    End Sub
End Class
