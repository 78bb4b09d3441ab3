' Declares a Windows Forms window holding Win32 constants and native entry points for focus cues,
' window themes, scroll-bar style bits and short file paths, plus flags and path strings that keep
' state between event handlers. The constructor builds the controls, and Dispose releases the
' component container before the base form.
Imports System
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sent through SendMessage with wParam carrying UIS_SET in the low word and UISF_HIDEFOCUS in
    ''' the high word (1 + 1 * 65536 = 65537), this message asks the window to hide focus
    ''' rectangles.
    ''' </summary>
    Private Const WM_CHANGEUISTATE As Integer = 295
    Private Const UIS_SET As Integer = 1
    Private Const UISF_HIDEFOCUS As Integer = 1
    ''' <summary>
    ''' Tested with And against the GWL_STYLE value from GetWindowLong; a nonzero result means that
    ''' scroll bar is part of the window style.
    ''' </summary>
    Private Const WS_HSCROLL As Integer = 1048576
    Private Const WS_VSCROLL As Integer = 2097152
    Private Const GWL_STYLE As Integer = -16

    Private x As Integer
    Private y As Integer
    Private bMouseDown As Boolean
    Private tn As String = ""
    Private tn2 As String = ""
    Private processing As Long = 0
    Private canceling As Long = 0
    Private converting As Long = 0
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so string calls on them before assignment
    ''' do not throw.
    ''' </summary>
    Private outputfolder As String = ""
    Private outputfile As String = ""
    Private sourcefile As String = ""

    <DllImport("uxtheme", EntryPoint:="SetWindowTheme", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the characters written without the terminator, the size needed when cchBuffer is too
    ''' small, or zero on failure, so callers compare the result with the buffer capacity.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetShortPathName", CharSet:=CharSet.Auto)> _
    Private Shared Function GetShortPathName(ByVal lpszLongPath As String, ByVal lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) As Integer
    End Function

    <DllImport("user32", EntryPoint:="GetWindowLong", CharSet:=CharSet.Auto)> _
    Private Shared Function GetWindowLong(ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' InitializeComponent creates the controls assigned to the fields below, so code touching them
    ''' must run after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form release its resources even if disposing the container
        ' throws; components stays Nothing when no components were added.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses receive these controls' events; assigning another object to
    ''' a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents option2c As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents option2d As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents option3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option3b As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option3c As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option3a As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JPGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option3d As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option3e As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents option4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents MP4WindowsPhoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MP4iPhoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MP4SonyPSPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UninstallAVCProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
End Class
