Imports System.Threading

''' <summary>
''' What the tests share: the program's main window as the program makes it (the default instance
''' My.Forms.Form1, which Form3 reaches too), a message pump, answers to modal dialogs from a timer,
''' and the folders of the host stand-ins that tests/run starts them in.
''' </summary>
Module Host
    ''' <summary>tmp as stubs/start sets it, "root/C:/tmp".</summary>
    Public ReadOnly Tmp As String = Environ("tmp")
    Public ReadOnly Installed As String = Split(Tmp, ":")(0) & ":/VelmeRel/AVC Professional"
    Public ReadOnly Converted As String = Installed & "/Converted files"
    ''' <summary>This checkout, four folders above tests/bin/Debug/net48.</summary>
    Public ReadOnly Top As String = Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "/../../../..")

    ''' <summary>Clears the program's settings and the overlay images, as on a first start.</summary>
    Sub Reset()
        On Error Resume Next
        DeleteSetting("VELMEREL")
        Kill(Tmp & "/image*.png")
    End Sub

    ''' <summary>Opens a new main window as the program does, on the settings stored now.</summary>
    Function Start() As avcpro32.Form1
        ' Disposing the old window, unlike closing it, never reaches Timer5, which ends the process.
        Global.avcpro32.My.MyProject.Forms.Form1 = Nothing
        ' Mono's finalizers of windows left to the collector fail once the test domain unloads.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim form As avcpro32.Form1 = Global.avcpro32.My.MyProject.Forms.Form1
        form.Show()
        Pump(100)
        Return form
    End Function

    Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done()
            If Now > until Then Return False
            Pump(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Answers the next window other than the main one whose title starts with title, once it
    ''' shows: answer runs from a timer, so it reaches a modal dialog opened after this call.
    ''' </summary>
    Sub Answer(ByVal title As String, ByVal answer As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       If form.Visible AndAlso form.Text.StartsWith(title) AndAlso TypeOf form IsNot avcpro32.Form1 Then
                                           timer.Stop()
                                           answer(form)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Presses the button labelled text in form, as a user would.</summary>
    Sub Press(ByVal form As Form, ByVal text As String)
        For Each control As Control In form.Controls
            If TypeOf control Is Button AndAlso control.Text.Replace("&", "") = text Then
                CType(control, Button).PerformClick()
                Exit Sub
            End If
        Next
        Throw New ArgumentException("no button " & text & " in " & form.Text)
    End Sub

    ''' <summary>Sets the image over video through Form3, as a user would: Browse..., then Close.</summary>
    Sub ChooseOverlay(ByVal form As avcpro32.Form1, ByVal image As String)
        Answer("Add image over video", Sub(dialog)
                                           Pick(image)
                                           Press(dialog, "Browse...")
                                           Press(dialog, "Close")
                                       End Sub)
        form.option4.PerformClick()
    End Sub

    ''' <summary>The text of a message box, which Mono draws and keeps in its msgbox_text.</summary>
    Function Message(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box))
    End Function

    ''' <summary>Answers the next file dialog by typing the files' paths and pressing Open.</summary>
    Sub Pick(ByVal ParamArray files As String())
        Answer("Open", Sub(dialog) Open(dialog, files))
    End Sub

    Sub Open(ByVal dialog As Form, ByVal files As String())
        For Each control As Control In dialog.Controls
            If TypeOf control Is ComboBox AndAlso CType(control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
                control.Text = If(files.Length = 1, files(0), """" & String.Join(""" """, files) & """")
            End If
        Next
        Press(dialog, "Open")
    End Sub

    ''' <summary>
    ''' Answers the next message box with OK and gives a function that returns its text once it
    ''' was shown, Nothing before.
    ''' </summary>
    Function Shown() As Func(Of String)
        Dim text As String = Nothing
        Answer("", Sub(box)
                       text = Message(box)
                       Press(box, "OK")
                   End Sub)
        Return Function() text
    End Function

    ''' <summary>Clears the log that the xdg-open stand-in keeps of what it opens, and gives its path.</summary>
    Function Opened() As String
        Dim log As String = Tmp & "/opened.txt"
        File.Delete(log)
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Return log
    End Function

    ''' <summary>Drops the files on the window, as a user would.</summary>
    Sub Drop(ByVal form As avcpro32.Form1, ByVal ParamArray files As String())
        Dim data As New DataObject(DataFormats.FileDrop, files)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>Makes a 3 s clip, black unless a filter draws on it, with a tone, in tmp/clips.</summary>
    Function Clip(ByVal name As String, Optional ByVal draw As String = "") As String
        Dim path As String = Tmp & "/clips/" & name
        Directory.CreateDirectory(Tmp & "/clips")
        Run("ffmpeg", "-v error -y -f lavfi -i color=black:size=320x240:rate=25" & draw & " -f lavfi -i sine -t 3 """ & path & """")
        Return path
    End Function

    ''' <summary>Runs a program to its end and gives what it printed.</summary>
    Function Run(ByVal program As String, ByVal arguments As String) As String
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(info)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Return output
        End Using
    End Function
End Module
