''' <summary>
''' A separate mono process runs the built program, and xdotool finds its new main window by title
''' and sends Escape to it. The test then checks that the process ends within 20 seconds and removes
''' tmp/avcpro32.
''' </summary>
Public Class ExitTests

    ''' <summary>The shown windows titled as the main window.</summary>
    Shared Function MainWindows() As String()
        ' One window id per line; with no match the array is empty.
        Return Run("xdotool", "search --onlyvisible --name ""^AVC Professional \(Trial edition\)$""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub EscClosesTheWindowAndTheProgramEndsClearingItsTempFiles()
        Dim before As String() = MainWindows()
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & Top & "/src/bin/Debug/net48/avcpro32.exe""") With {.UseShellExecute = False})
        Try
            Dim window As String = Nothing
            Assert.True(WaitFor(Function()
                                    ' Except(before) ignores main windows that were already open
                                    ' before the program started.
                                    window = MainWindows().Except(before).FirstOrDefault()
                                    Return window IsNot Nothing
                                End Function, 30))
            Assert.True(File.Exists(Tmp & "/avcpro32/trial-edition.png"))
            Run("xdotool", "windowfocus --sync " & window & " key Escape")
            Assert.True(program.WaitForExit(20000))
            Assert.False(Directory.Exists(Tmp & "/avcpro32"))
        Finally
            ' Kills the program if an assertion failed first.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub
End Class
