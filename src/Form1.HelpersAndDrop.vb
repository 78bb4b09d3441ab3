' Helpers for Windows short paths, scrollbar detection and byte/word packing, plus the form's
' drag-and-drop and close handling. A drag that enters the form tints ListView1. A drop filters
' each file by the extension list in ListBox4, then skips duplicates and folders. Each accepted
' file is appended to ListView1, ListBox2, ListBox6 and ListBox3 in the same step, so equal
' indexes refer to one file. Closing the form only hides it and restarts Timer5.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Function GetShortPath(ByVal longPath As String) As String
        Dim shortPath As New System.Text.StringBuilder(255)
        ' The call's return value is ignored, so the result is whatever the 255-character buffer
        ' holds after the call.
        GetShortPathName(longPath, shortPath, shortPath.Capacity)
        Return shortPath.ToString()
    End Function

    Friend Shared Function IsVerticalScrollBarVisible(ByVal ctrl As Control) As Boolean
        ' Reading Handle would force the handle to be created, so a control without one simply
        ' reports no scrollbar.
        If Not ctrl.IsHandleCreated Then Return False
        Return (GetWindowLong(ctrl.Handle, GWL_STYLE) And WS_VSCROLL) <> 0
    End Function

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Function HiByte(ByVal w As Integer) As Byte
        Dim temp As Integer
        temp = 0
        If w And &H8000 Then temp = &H4000
        ' Backslash binds tighter than Or. Bit 15 is put back as the top bit of the result: for
        ' &H8100, (&H0100 \ 256) Or (&H4000 \ 128) gives &H81.
        HiByte = CByte((w And &H7FFE) \ 256 Or (temp \ 128))
    End Function

    Public Function HiWord(ByVal dw As Long) As Integer
        ' \ rounds toward zero, so a negative value whose low word is not zero needs one less.
        If dw < 0 And (dw And &HFFFF) <> 0 Then
            ' Example: -65535 \ 65536 is 0, so the result is -1, the high word of &HFFFF0001 read
            ' as signed.
            HiWord = dw \ 65536 - 1
        Else
            HiWord = dw \ 65536
        End If
    End Function

    Public Function LoByte(ByVal w As Integer) As Byte
        LoByte = CByte(w And &HFF)
    End Function

    Public Function LoWord(ByVal dw As Long) As Integer
        If (dw And &H8000) Then
            LoWord = &H8000 Or (dw And &H7FFF)
        Else
            ' Example: &H12345678 gives &H5678.
            LoWord = dw And &HFFFF
        End If
    End Function

    Public Function MakeInt(ByVal LoByte As Byte, ByVal hiByte As Byte) As Integer
        ' Example: hiByte &H12 and LoByte &H34 give &H1234, which is 4660.
        MakeInt = (hiByte * 256) + LoByte
    End Function

    Public Function MakeLong(ByVal LoWord As Integer, ByVal HiWord As Integer) As Long
        ' CLng makes the multiply use Long, so large high words don't overflow Integer. Example:
        ' HiWord 1 and LoWord 2 give 65538.
        MakeLong = (HiWord * CLng(65536)) + LoWord
    End Function

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Shared Sub SetDoubleBuffered(ByVal control As Control)
        ' DoubleBuffered is a protected property, so it can only be set from outside the control
        ' through reflection with NonPublic.
        GetType(Control).InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.SetProperty _
        Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, _
        Nothing, control, New Object() {True})
    End Sub

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        unhighlightlist()
        Panel5.Visible = False
        Label3.Visible = False
        Dim arr() As String
        Dim supported As String
        supported = "0"
        ' Check to see if the data can be converted to a file
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            arr = e.Data.GetData(DataFormats.FileDrop)
            For i As Integer = 0 To arr.Length - 1
                ' The flag is reset for each dropped file, so one supported file can't mark the
                ' next one as supported.
                supported = "0"
                For ex As Integer = 0 To ListBox4.Items.Count - 1
                    ' ListBox4 entries must be lower case and without a dot to match.
                    If ListBox4.Items(ex) = Path.GetExtension(arr(i)).ToLower.Replace(".", "") Then
                        supported = "1"
                    End If
                Next
                If supported = "1" Then
                    Dim dupeitem As String
                    dupeitem = "0"
                    For ex As Integer = 0 To ListBox2.Items.Count - 1
                        ' Duplicates are compared by short path, so a file already listed under
                        ' its long or short name is caught.
                        If ListBox2.Items(ex) = GetShortPath(arr(i)) Then
                            dupeitem = "1"
                        End If
                    Next
                    If Directory.Exists(arr(i)) Then
                        ' Folders are skipped silently by treating them as duplicates.
                        dupeitem = "1"
                    End If
                    If dupeitem = "0" Then
                        ListView1.Items.Add("  " & Dir(arr(i)))
                        ListBox2.Items.Add(GetShortPath(arr(i)))
                        ListBox6.Items.Add(arr(i))
                        ListBox3.Items.Add(Dir(GetShortPath(arr(i))))
                        ' While processing is nonzero the start button stays disabled; adding
                        ' files doesn't re-enable it.
                        If processing = 0 Then
                            ToolStripButton1.Enabled = True
                        End If
                    End If
                End If
                If supported = "0" Then
                    ' Each unsupported file shows its own blocking message box.
                    MsgBox("Unsupported file:" & vbNewLine & vbNewLine & Dir(arr(i)), MsgBoxStyle.Critical)
                End If

            Next
        End If
        'Check if items have been added
        If ListView1.Items.Count > 0 Then
            SelectAllToolStripMenuItem.Enabled = True
        End If

        ' Check if scrollbar is visible or not.
        If IsVerticalScrollBarVisible(ListView1) = False Then
            ' The width shrinks by one more pixel when ListView1 shows a vertical scrollbar.
            ListView1.Width = Me.Width - 8
        Else
            ListView1.Width = Me.Width - 9
        End If
    End Sub
    Private Sub highlightlist()
        ListView1.BackColor = System.Drawing.Color.GhostWhite
    End Sub

    Private Sub unhighlightlist()
        ListView1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        highlightlist()

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Drops without file data keep their default effect, so the form refuses them.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub Form1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        unhighlightlist()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
        ' Because closing is cancelled, the form is only hidden. Stopping Timer5 before starting
        ' it restarts its interval from zero.
        e.Cancel = True 'stops form from closing
        Timer5.Stop()
        Timer5.Start()
    End Sub

End Class
