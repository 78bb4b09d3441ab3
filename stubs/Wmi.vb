' Stand-in for Windows Management Instrumentation (WMI), compiled into the program when it is not
' built on Windows. Visual Basic's GetObject hands a path to Marshal.BindToMoniker, which Mono
' lacks, so this module's GetObject, in the root namespace, is found first by Form1's call:
' "winmgmts:" gives the stand-in, any other name goes on to Visual Basic's own GetObject.
' Only what Form1 calls: ExecQuery on "... Where Name = '<name>'" gives the running processes of
' that name, compared without regard to case, and Terminate ends one. A process's name, as
' Windows gives it, is the file name of the program it runs: the first word of its command line,
' or, for a program that mono runs, the first word after it that ends in ".exe".
Imports System.IO
Imports System.Text.RegularExpressions

Module Wmi
    Function GetObject(ByVal PathName As String) As Object
        If LCase(PathName) = "winmgmts:" Then Return New WmiService()
        Return Interaction.GetObject(PathName)
    End Function
End Module

Class WmiService
    Public Function ExecQuery(ByVal query As String) As List(Of WmiProcess)
        ' The name between the quotes, its \\ and \' escapes undone.
        Dim name As String = Regex.Replace(Regex.Match(query, "Name = '((?:[^'\\]|\\.)*)'").Groups(1).Value, "\\(.)", "$1")
        Dim found As New List(Of WmiProcess)
        For Each folder As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Integer.TryParse(Path.GetFileName(folder), id) AndAlso String.Equals(ProgramName(folder), name, StringComparison.OrdinalIgnoreCase) Then
                found.Add(New WmiProcess(id))
            End If
        Next
        Return found
    End Function

    Private Shared Function ProgramName(ByVal folder As String) As String
        Dim words As String()
        Try
            words = File.ReadAllText(folder & "/cmdline").Split(ChrW(0))
        Catch ex As IOException
            Return ""  ' the process has ended
        End Try
        Dim program As String = Regex.Match(words(0), "[^/\\]*$").Value
        If program.StartsWith("mono") Then
            For Each word As String In words.Skip(1)
                If word.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return Regex.Match(word, "[^/\\]*$").Value
            Next
        End If
        Return program
    End Function
End Class

Class WmiProcess
    Private ReadOnly id As Integer

    Sub New(ByVal id As Integer)
        Me.id = id
    End Sub

    Public Sub Terminate()
        Process.GetProcessById(id).Kill()
    End Sub
End Class
