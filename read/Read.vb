Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' read.exe [-t length]: the progress reader that Form1's startconversion starts just before
''' run.bat. It follows the encoder's log, tmp\avcpro32\progress.txt, and keeps the whole percent
''' done in tmp\avcpro32\duration.txt, where Timer2 reads it: at most 99 while the encoder runs,
''' 100 once the log shows the encoder's closing summary and -1 once it shows that the encoder
''' failed; then it ends. It also ends when the log is deleted, as Stop and the next file do.
''' </summary>
Module Read

    ''' <summary>
    ''' Lines by which the encoder (ffmpeg) reports that it gave up. A damaged frame that is only
    ''' skipped ("Error while decoding stream ...") is not one of them.
    ''' </summary>
    Private Const Failed As String = "Conversion failed!|^(?!Error while decoding).*: (Invalid data found when processing input|No such file or directory|Permission denied|Invalid argument)$|^Unknown (en|de)coder|Unable to find a suitable output format|Cannot find a matching stream|does not contain any stream|^Error (opening|initializing|while opening)"

    Sub Main(ByVal args As String())
        Dim folder As String = Environ("tmp") & "\avcpro32\"
        ' The length that the encoder gets after -t, when a duration restriction is on.
        Dim length As Double = 0
        If args.Length > 1 AndAlso args(0) = "-t" Then length = Seconds(args(1))
        Dim started As Boolean = False
        Do
            Threading.Thread.Sleep(500)
            Dim log As String = ReadLog(folder & "progress.txt")
            If log Is Nothing AndAlso started Then Exit Sub
            started = log IsNot Nothing
            If log = "" Then Continue Do
            Dim percent As Integer = Progress(log, length)
            Try
                File.WriteAllText(folder & "duration.txt", percent.ToString)
            Catch ex As IOException
                ' Timer2 is reading it; the next pass writes it again.
                Continue Do
            End Try
            If percent = 100 OrElse percent = -1 Then Exit Sub
        Loop
    End Sub

    ''' <summary>
    ''' The percent done that the log shows, measured against length or, when that is 0, against
    ''' the log's Duration.
    ''' </summary>
    Function Progress(ByVal log As String, ByVal length As Double) As Integer
        log = log.Replace(vbCr, vbLf)
        If Regex.IsMatch(log, Failed, RegexOptions.Multiline) Then Return -1
        If log.Contains("muxing overhead") Then Return 100
        If length <= 0 Then
            Dim duration As Match = Regex.Match(log, "Duration: (\d+:\d+:[\d.]+)")
            If duration.Success Then length = Seconds(duration.Groups(1).Value)
        End If
        Dim times As MatchCollection = Regex.Matches(log, "time=(\d+:\d+:[\d.]+)")
        If length <= 0 OrElse times.Count = 0 Then Return 0
        Return Math.Min(99, CInt(Int(Seconds(times(times.Count - 1).Groups(1).Value) / length * 100)))
    End Function

    ''' <summary>
    ''' Seconds in "[hh:]mm:ss[.ff]" or in a plain number of seconds.
    ''' </summary>
    Function Seconds(ByVal text As String) As Double
        Dim total As Double = 0
        For Each part As String In text.Split(":"c)
            total = total * 60 + Val(part)
        Next
        Return total
    End Function

    ''' <summary>
    ''' The log's text, read while the encoder still writes it: Nothing while there is none, ""
    ''' when it cannot be read just now.
    ''' </summary>
    Function ReadLog(ByVal path As String) As String
        If Not File.Exists(path) Then Return Nothing
        Try
            Using reader As New StreamReader(New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
                Return reader.ReadToEnd()
            End Using
        Catch ex As IOException
            Return ""
        End Try
    End Function
End Module
