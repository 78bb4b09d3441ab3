''' <summary>read.exe on its own, started as startconversion starts it, on logs the tests write.</summary>
Public Class ReadTests
    Shared ReadOnly Log As String = Tmp & "/avcpro32/progress.txt"
    Shared ReadOnly Duration As String = Tmp & "/avcpro32/duration.txt"
    Const Head As String = "Input #0, avi, from 'clip.avi':" & vbLf & "  Duration: 00:00:10.00, start: 0.000000, bitrate: 200 kb/s" & vbLf

    ''' <summary>Starts read.exe on the log text and waits until it writes the percent.</summary>
    Shared Function StartReader(ByVal text As String, Optional ByVal arguments As String = "") As Process
        Directory.CreateDirectory(Tmp & "/avcpro32")
        ' Removing the old output first means the wait below can only be met by a value from this
        ' run.
        File.Delete(Duration)
        File.WriteAllText(Log, text)
        ' The drive letter comes from Tmp, so the executable is looked for on the same drive;
        ' Shell returns the id used for the returned Process.
        Dim id As Integer = Shell(Split(Tmp, ":")(0) & ":\VelmeRel\AVC Professional\read.exe" & arguments, AppWinStyle.Hide)
        Assert.True(WaitFor(Function() File.Exists(Duration) AndAlso File.ReadAllText(Duration) <> "", 10))
        Return Process.GetProcessById(id)
    End Function

    <Fact>
    Public Sub WritesThePercentOfTheLatestTimeUntilTheLogIsDeleted()
        ' Progress lines end in vbCr. With the 10-second duration in Head, the latest time 4.50
        ' gives 4.5 / 10 = 45 percent.
        Dim reader As Process = StartReader(Head & "size= 10kB time=00:00:01.00 bitrate=1" & vbCr & "size= 40kB time=00:00:04.50 bitrate=1" & vbCr)
        Assert.Equal("45", File.ReadAllText(Duration))
        ' At most 99 while the encoder runs.
        File.AppendAllText(Log, "size= 99kB time=00:00:10.00 bitrate=1" & vbCr)
        Assert.True(WaitFor(Function() File.ReadAllText(Duration) = "99", 5))
        ' With no summary and no failure in the log, deleting the log is what lets the reader end.
        File.Delete(Log)
        Assert.True(reader.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub MinusTTakesThePlaceOfDuration()
        ' -t 0:08 replaces the 10-second duration, so 4 seconds gives 4 / 8 = 50 rather than 40.
        Dim reader As Process = StartReader(Head & "size= 40kB time=00:00:04.00 bitrate=1" & vbCr, " -t 0:08")
        Assert.Equal("50", File.ReadAllText(Duration))
        File.Delete(Log)
        Assert.True(reader.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub Writes100AtTheEncodersSummaryAndEnds()
        Dim reader As Process = StartReader(Head & "size= 99kB time=00:00:10.00 bitrate=1" & vbLf & "video:0kB audio:72kB subtitle:0kB other streams:0kB global headers:0kB muxing overhead: 0.96%" & vbLf)
        ' The summary line alone ends the reader with 100 written, and the log is never deleted.
        Assert.True(reader.WaitForExit(5000))
        Assert.Equal("100", File.ReadAllText(Duration))
    End Sub

    <Fact>
    Public Sub WritesMinus1WhenTheEncoderFailedAndEnds()
        ' A damaged frame that the encoder skips is no failure.
        Dim reader As Process = StartReader(Head & "Error while decoding stream #0:0: Invalid data found when processing input" & vbLf & "size= 40kB time=00:00:04.00 bitrate=1" & vbCr)
        Assert.Equal("40", File.ReadAllText(Duration))
        ' A line naming the input followed by the error ends the reader with -1.
        File.AppendAllText(Log, vbLf & "clip.avi: Invalid data found when processing input" & vbLf)
        Assert.True(reader.WaitForExit(5000))
        Assert.Equal("-1", File.ReadAllText(Duration))
    End Sub
End Class
