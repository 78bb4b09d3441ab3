' Builds one encoder command line from the form's checked options, writes it to run.bat in the
' temp folder, and starts a reader program and that batch file, both hidden. The steps run in a
' fixed order. Stale progress, batch and duration files are deleted first. A filter chain is then
' assembled in reszpre1 and reszpre2 and reshaped by exact-match rewrites. Per-format option
' strings are derived from that chain, and each format named in ToolStripDropDownButton1's text
' appends its command to the batch. The fields processing, canceling, outputfile and sourcefile
' are set here, Timer2 is restarted last, and any error jumps to the failed label.
Imports System.IO
Imports System
Imports System.Globalization.CultureInfo

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' The vcodepre, acodepre and reszpre locals hold fragments of encoder arguments. vcodepre11
    ''' carries only the optional length limit and is appended to almost every other fragment.
    ''' </summary>
    Private Sub startconversion()
        Dim vcodepre1 As String
        Dim vcodepre2 As String
        Dim vcodepre3 As String
        Dim vcodepre4 As String
        Dim vcodepre5 As String
        Dim vcodepre6 As String
        Dim vcodepre7 As String
        Dim vcodepre8 As String
        Dim vcodepre9 As String
        Dim acodepre1 As String
        Dim acodepre2 As String
        Dim acodepre3 As String
        Dim vcodepre10 As String
        Dim vcodepre11 As String
        Dim vcodepre12 As String
        Dim vcodepre13 As String
        Dim vcodepre14 As String
        Dim duration As String
        Dim reszpre1 As String
        Dim reszpre2 As String
        ' MkDir on a folder that already exists does not stop the run: its error is skipped.
        On Error Resume Next
        MkDir(outputfolder)
        MkDir(outputfolder & "temp")
        ' This hidden temp subfolder under outputfolder is the target of every format's output
        ' except jpg, which writes to a fixed folder.
        Dim di As New DirectoryInfo(outputfolder & "temp")
        di.Attributes = FileAttributes.Hidden
        ' Any later error, such as an empty ListBox2 or a duration box whose text is no number,
        ' stops the conversion as an encoder failure does, before run.bat and the reader start.
        On Error GoTo failed
        ToolStripDropDownButton1.Enabled = False
        ToolStripDropDownButton2.Enabled = False

        ' Setting processing to 1 blocks a second call from starting another run. This method
        ' never sets it back to 0, either on success or in the failed branch.
        If processing = 1 Then Exit Sub

        processing = 1
        canceling = 0

        ' Removing the previous run's progress, batch and duration files means the new run starts
        ' without leftovers. Kill is reached only when File.Exists finds the file, so a missing
        ' file causes no error.
        If File.Exists(Environ("tmp") & "\avcpro32\progress.txt") Then
            Kill(Environ("tmp") & "\avcpro32\progress.txt")
        End If
        If File.Exists(Environ("tmp") & "\avcpro32\run.bat") Then
            Kill(Environ("tmp") & "\avcpro32\run.bat")
        End If
        If File.Exists(Environ("tmp") & "\avcpro32\duration.txt") Then
            Kill(Environ("tmp") & "\avcpro32\duration.txt")
        End If

        ' ListBox2's first item is the file handed to the encoder, and its extension decides the
        ' gif-source case below. ListBox6's first item is kept in sourcefile and named in the
        ' failure message. An empty list raises an error here.
        outputfile = ListBox2.Items.Item(0).ToString
        sourcefile = ListBox6.Items.Item(0).ToString

        outputfile = Dir(outputfile, FileAttribute.Normal).Replace(System.IO.Path.GetExtension(ListBox2.Items.Item(0)), ".EXTENSION")
        outputfile = outputfile.Replace(".EXTENSION", "-" & Date.Now.Day.ToString & Date.Now.Month.ToString & "" & Mid(Date.Now.Year, 3, 2) & "" & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".EXTENSION")
        ' outputfile becomes an unpadded timestamp of day, month, two-digit year, hour, minute and
        ' second, plus the placeholder. For 5 March 2024 at 14:07:09 the parts are 5, 3, 24, 14, 7
        ' and 9, giving 53241479.EXTENSION.
        outputfile = Date.Now.Day.ToString & Date.Now.Month.ToString & "" & Mid(Date.Now.Year, 3, 2) & "" & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".EXTENSION"


        ' Every fragment starts empty so that an unchecked option adds nothing. vcodepre11 stays
        ' empty when no length limit applies.
        vcodepre1 = ""
        vcodepre2 = ""
        vcodepre3 = ""
        vcodepre4 = ""
        vcodepre5 = ""
        vcodepre6 = ""
        vcodepre7 = ""
        vcodepre8 = ""
        vcodepre9 = ""
        acodepre1 = ""
        acodepre2 = ""
        acodepre3 = ""
        vcodepre10 = ""
        vcodepre11 = ""
        vcodepre12 = ""
        vcodepre13 = ""
        vcodepre14 = ""
        reszpre1 = ""
        reszpre2 = ""
        duration = ""

        ' For use with a background image, each of option3a to option3e sets two overlays: the
        ' first places the background and the second places the logo. The positions are chosen so
        ' that the flip or rotation added below moves the background to the top-left corner and
        ' the logo to a 20-pixel bottom-right margin. For option3b, main_w-w:0 is top-right and
        ' 20:main_h-h-20 is bottom-left, and hflip turns these into top-left and bottom-right. The
        ' opening quote is closed when reszpre2 is built.
        If option3a.Checked = True Then
            reszpre1 = " -filter_complex " & Chr(34) & "overlay=0:0,overlay=main_w-w-20:main_h-h-20"
        End If
        If option3b.Checked = True Then
            reszpre1 = " -filter_complex " & Chr(34) & "overlay=main_w-w:0,overlay=20:main_h-h-20"
        End If
        If option3c.Checked = True Then
            reszpre1 = " -filter_complex " & Chr(34) & "overlay=0:main_h-h,overlay=main_w-w-20:20"
        End If
        ' option3d repeats option3b's pair, and option3e repeats option3c's. A counterclockwise
        ' transpose sends corners where hflip does, and a clockwise one sends them where vflip
        ' does.
        If option3d.Checked = True Then
            reszpre1 = " -filter_complex " & Chr(34) & "overlay=main_w-w:0,overlay=20:main_h-h-20"
        End If
        If option3e.Checked = True Then
            reszpre1 = " -filter_complex " & Chr(34) & "overlay=0:main_h-h,overlay=main_w-w-20:20"
        End If
        ' Without option4 no background input is passed, so the overlays are dropped and reszpre1
        ' is only the opening of the filter string. The logo overlay is put back later by the
        ' exact-match rewrites.
        If option4.Checked = False Then
            reszpre1 = " -filter_complex " & Chr(34)

        End If


        ' reszpre2 becomes reszpre1 plus the transform for the checked option3 box, with
        ' format=gray placed first when option1 is checked, and is closed by a quote and a space.
        ' If none of option3a to option3e is checked, reszpre2 stays empty and no filter is passed
        ' at all.
        If option1.Checked = True Then
            If option3a.Checked = True Then
                reszpre2 = reszpre1 & ",format=gray" & Chr(34) & " "
            End If
            If option3b.Checked = True Then
                reszpre2 = reszpre1 & ",format=gray,hflip" & Chr(34) & " "
            End If
            If option3c.Checked = True Then
                reszpre2 = reszpre1 & ",format=gray,vflip" & Chr(34) & " "
            End If
            If option3d.Checked = True Then
                reszpre2 = reszpre1 & ",format=gray,transpose=2" & Chr(34) & " "
            End If
            If option3e.Checked = True Then
                reszpre2 = reszpre1 & ",format=gray,transpose=1" & Chr(34) & " "
            End If
        Else
            If option3a.Checked = True Then
                ' reszpre2 is still empty here, so it adds nothing. With option4 unchecked and
                ' option3a checked, the result is an opening quote followed directly by a closing
                ' one.
                reszpre2 = reszpre1 & reszpre2 & Chr(34) & " "
            End If
            If option3b.Checked = True Then
                reszpre2 = reszpre1 & reszpre2 & ",hflip" & Chr(34) & " "
            End If
            If option3c.Checked = True Then
                reszpre2 = reszpre1 & reszpre2 & ",vflip" & Chr(34) & " "
            End If
            If option3d.Checked = True Then
                reszpre2 = reszpre1 & reszpre2 & ",transpose=2" & Chr(34) & " "
            End If
            If option3e.Checked = True Then
                reszpre2 = reszpre1 & reszpre2 & ",transpose=1" & Chr(34) & " "
            End If
        End If

        ' When option2a is unchecked, the length comes from one of three boxes and is added as a
        ' -t argument, either as typed or converted to seconds.
        If option2a.Checked = False Then
            If option2b.Checked = True Then
                ' Every character other than a digit, dot or colon is stripped, so 1:30 min
                ' becomes 1:30.
                duration = ToolStripTextBox1.Text
                duration = System.Text.RegularExpressions.Regex.Replace(duration, "[^0-9.:]", "")
                ' Text with none of these leaves no length: an error, as text that is no number
                ' is in boxes 2 and 3.
                If duration = "" Then Err.Raise(13)
            End If
            If option2c.Checked = True Then
                ' Minutes are turned into seconds by implicit conversion of the box text, so 2
                ' gives 120.
                duration = (ToolStripTextBox2.Text * 60)
            End If
            If option2d.Checked = True Then
                ' Hours are turned into seconds the same way, so 2 gives 7200.
                duration = (ToolStripTextBox3.Text * 3600)
            End If
            ' With 120 seconds this yields " -t 120 ", which the command fragments and the
            ' read.exe call below reuse.
            vcodepre11 = vcodepre11 & " -t " & duration & " "
        End If

        ' With option4 unchecked and option3a checked, reszpre2 holds an empty quoted filter
        ' followed by a space. Removing that empty filter leaves a single space.
        If InStr(reszpre2, " -filter_complex " & Chr(34) & Chr(34), CompareMethod.Binary) > 0 Then
            reszpre2 = Replace(reszpre2, " -filter_complex " & Chr(34) & Chr(34), "", 1, -1, CompareMethod.Binary)
        End If
        ' A chain built on an empty reszpre1 starts with a comma, as in ",hflip". Dropping the
        ' comma makes the transform the first filter.
        If InStr(reszpre2, "-filter_complex " & Chr(34) & ",", CompareMethod.Binary) > 0 Then
            reszpre2 = Replace(reszpre2, "-filter_complex " & Chr(34) & ",", "-filter_complex " & Chr(34), 1, -1, CompareMethod.Binary)
        End If

        ' These exact matches arise only without a background image. Each transform-only chain
        ' gets the logo overlay prepended at the corner that the transform then moves to the
        ' bottom-right, 20 pixels in. For hflip, a logo at x=20 on the bottom row is mirrored to
        ' the right edge.
        If reszpre2 = " -filter_complex " & Chr(34) & "hflip" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,hflip" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "vflip" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,vflip" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "format=gray" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:main_h-h-20,format=gray" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "format=gray,hflip" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,format=gray,hflip" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "format=gray,vflip" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,format=gray,vflip" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "format=gray,transpose=2" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,format=gray,transpose=2" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "transpose=2" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,transpose=2" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "format=gray,transpose=1" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,format=gray,transpose=1" & Chr(34) & " "
        End If

        If reszpre2 = " -filter_complex " & Chr(34) & "transpose=1" & Chr(34) & " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,transpose=1" & Chr(34) & " "
        End If

        ' This is the single space left after the empty filter was removed. It becomes the plain
        ' bottom-right logo overlay with a 20-pixel margin.
        If reszpre2 = " " Then
            reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:main_h-h-20" & Chr(34) & " "
        End If

        ' Each device preset inserts a scale step at the start of the chain, for example
        ' scale=640:-1, where -1 keeps the aspect ratio. An empty reszpre2 has no marker to
        ' replace and stays empty.
        If MP4WindowsPhoneToolStripMenuItem.Checked = True Then
            reszpre2 = Replace(reszpre2, " -filter_complex " & Chr(34), " -filter_complex " & Chr(34) & "scale=640:-1,", 1, -1, CompareMethod.Binary)
        End If

        If MP4iPhoneToolStripMenuItem.Checked = True Then
            reszpre2 = Replace(reszpre2, " -filter_complex " & Chr(34), " -filter_complex " & Chr(34) & "scale=640:-1,", 1, -1, CompareMethod.Binary)
        End If

        If MP4SonyPSPToolStripMenuItem.Checked = True Then
            reszpre2 = Replace(reszpre2, " -filter_complex " & Chr(34), " -filter_complex " & Chr(34) & "scale=480:-1,", 1, -1, CompareMethod.Binary)
        End If

        ' With option4 checked and setting T/N/K equal to 1, the logo overlay that follows the
        ' background overlay is cut out, leaving the background and transform steps. Every pattern
        ' begins with a comma and names a logo position, so the leading background overlay never
        ' matches.
        If option4.Checked = True Then
            If GetSetting("T", "N", "K", "") = "1" Then
                reszpre2 = Replace(reszpre2, ",overlay=main_w-w-20:main_h-h-20", "", 1, -1, CompareMethod.Binary)
                reszpre2 = Replace(reszpre2, ",overlay=20:main_h-h-20", "", 1, -1, CompareMethod.Binary)
                reszpre2 = Replace(reszpre2, ",overlay=main_w-w-20:20", "", 1, -1, CompareMethod.Binary)
                reszpre2 = Replace(reszpre2, ",overlay=20:main_h-h-20", "", 1, -1, CompareMethod.Binary)
                reszpre2 = Replace(reszpre2, ",overlay=main_w-w-20:20", "", 1, -1, CompareMethod.Binary)
            End If
        End If

        ' With the same setting, a chain holding only the default logo overlay becomes empty, so
        ' no -filter_complex is written. A logo overlay followed by a single transform is reduced
        ' to just that transform.
        If GetSetting("T", "N", "K", "") = "1" Then

            If reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:main_h-h-20" & Chr(34) & " " Then
                reszpre2 = ""
            End If

            If reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,hflip" & Chr(34) & " " Then
                reszpre2 = " -filter_complex " & Chr(34) & "hflip" & Chr(34) & " "
            End If

            If reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,vflip" & Chr(34) & " " Then
                reszpre2 = " -filter_complex " & Chr(34) & "vflip" & Chr(34) & " "
            End If

            If reszpre2 = " -filter_complex " & Chr(34) & "overlay=20:main_h-h-20,transpose=2" & Chr(34) & " " Then
                reszpre2 = " -filter_complex " & Chr(34) & "transpose=2" & Chr(34) & " "
            End If

            If reszpre2 = " -filter_complex " & Chr(34) & "overlay=main_w-w-20:20,transpose=1" & Chr(34) & " " Then
                reszpre2 = " -filter_complex " & Chr(34) & "transpose=1" & Chr(34) & " "
            End If

        End If

        ' acodepre1, vcodepre1 and vcodepre2 take reszpre2 before the gif edits below. The
        ' fragments built after the gif block take the edited string.
        acodepre1 = " -vn -acodec libmp3lame -ab 192k -ac 2 -ar 44100 " & vcodepre11
        vcodepre1 = " -vcodec msmpeg4 -acodec wmav2 -ac 2 -qscale 1 " & reszpre2 & vcodepre11
        vcodepre2 = " -vcodec wmv2 -acodec wmav2 -b 1200k -ab 192k -ac 2 -q 1 " & reszpre2 & vcodepre11

        ' This block runs only when the button text contains gif in lower case, since IndexOf
        ' compares case-sensitively. Each Replace acts only on an overlay=0:0 already in reszpre2,
        ' which option4 with option3a puts there. The result, with no codec options, becomes
        ' vcodepre3.
        If ToolStripDropDownButton1.Text.IndexOf("gif") > -1 Then

            If option1.Checked = True Then
                reszpre2 = reszpre2.Replace(",scale=320:-1", ",scale=320:-1,format=gray")
            End If

            If option3b.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:0,overlay=0:0,hflip")
            End If

            If option3c.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:0,overlay=0:0,vflip")
            End If

            If option3d.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:0,overlay=0:0,transpose=2")
            End If

            If option3e.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:0,overlay=0:0,transpose=1")
            End If

            If option3a.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:0,overlay=0:0")
            End If

            If option3b.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=main_w-w:0,overlay=0:0")
            End If

            If option3c.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:main_h-h,overlay=0:0")
            End If

            If option3d.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=main_w-w:0,overlay=0:0")
            End If

            If option3e.Checked = True Then
                reszpre2 = reszpre2.Replace("overlay=0:0", "overlay=0:main_h-h,overlay=0:0")
            End If

            vcodepre3 = reszpre2 & vcodepre11
        End If

        ' The wav fragment sets only sample rate and channel count, with no codec named.
        acodepre2 = " -vn -ar 44100 -ac 2 " & vcodepre11
        acodepre3 = " -vn -acodec wmav2 -ab 192k -ac 2 -ar 44100 " & vcodepre11

        vcodepre4 = " -b 1200k -ab 192k -ac 2 " & reszpre2 & vcodepre11
        vcodepre5 = " -qscale 1 -ac 2 " & reszpre2 & vcodepre11
        vcodepre6 = " -f mov -r 25 -ab 192k -ac 2 -ar 44100 " & reszpre2 & vcodepre11
        vcodepre7 = " -s 176x144 -ac 2 -ar 44100 -acodec aac -strict -2 " & reszpre2 & vcodepre11
        vcodepre8 = " -f vcd -target ntsc-vcd -mbd rd -cmp 0 -subcmp 2 -ac 2 " & reszpre2 & vcodepre11
        vcodepre9 = " -vcodec h264 -acodec aac -strict -2 -ac 2 -qscale 1 " & reszpre2 & vcodepre11

        ' jpg output takes one frame per second into a fixed folder on the temp drive rather than
        ' into outputfolder. The doubled %% survives batch-file parsing as a single % in the
        ' numbered file pattern.
        vcodepre10 = " -r 1 " & reszpre2 & vcodepre11 & " -qscale 1 " & """" & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\Converted Files\temp\image%%3d.jpg"

        ' vcodepre9, vcodepre12, vcodepre13 and vcodepre14 are the same string. The device presets
        ' differ only through the scale step already inserted into reszpre2.
        vcodepre12 = " -vcodec h264 -acodec aac -strict -2 -ac 2 -qscale 1 " & reszpre2 & vcodepre11
        vcodepre13 = " -vcodec h264 -acodec aac -strict -2 -ac 2 -qscale 1 " & reszpre2 & vcodepre11
        vcodepre14 = " -vcodec h264 -acodec aac -strict -2 -ac 2 -qscale 1 " & reszpre2 & vcodepre11

        ' A gif source reduces the avi and wmv fragments to codec and quality, which drops the
        ' audio settings, the filter chain and the length limit.
        If Path.GetExtension(ListBox2.Items(0)).ToLower = ".gif" Then
            vcodepre1 = " -vcodec msmpeg4 -qscale 1 "
            vcodepre2 = " -vcodec wmv2 -qscale 1 "
        End If


        ' Each matching format branch writes its own command into this one file. The first match
        ' replaces ".EXTENSION" in outputfile, so any later match finds no placeholder and keeps the
        ' extension already set.
        Using runbat As New StreamWriter(Environ("tmp") & "\avcpro32\run.bat")


            ' backgroundimage becomes a second input when any option3 box is checked, and every
            ' box passes the same image0.png from the temp folder.
            Dim backgroundimage As String
            backgroundimage = ""

            If option3a.Checked = True Then
                backgroundimage = " -i """ & Environ("tmp") & "\image0.png"" "
            End If
            If option3b.Checked = True Then
                backgroundimage = " -i """ & Environ("tmp") & "\image0.png"" "
            End If
            If option3c.Checked = True Then
                backgroundimage = " -i """ & Environ("tmp") & "\image0.png"" "
            End If
            If option3d.Checked = True Then
                backgroundimage = " -i """ & Environ("tmp") & "\image0.png"" "
            End If
            If option3e.Checked = True Then
                backgroundimage = " -i """ & Environ("tmp") & "\image0.png"" "
            End If

            Dim logo As String
            logo = ""

            ' The logo defaults to the unnumbered image, and option3b to option3e each switch to
            ' their own numbered file. Every branch below passes it as an input, even when the
            ' filter chain is empty.
            logo = Chr(34) & Environ("tmp") & "\avcpro32\trial-edition.png" & Chr(34)
            If option3b.Checked = True Then
                logo = Chr(34) & Environ("tmp") & "\avcpro32\trial-edition2.png" & Chr(34)
            End If
            If option3c.Checked = True Then
                logo = Chr(34) & Environ("tmp") & "\avcpro32\trial-edition3.png" & Chr(34)
            End If
            If option3d.Checked = True Then
                logo = Chr(34) & Environ("tmp") & "\avcpro32\trial-edition4.png" & Chr(34)
            End If
            If option3e.Checked = True Then
                logo = Chr(34) & Environ("tmp") & "\avcpro32\trial-edition5.png" & Chr(34)
            End If

            ' Without option4 the background input shrinks to a space, which matches a filter
            ' chain that has no background overlay.
            If option4.Checked = False Then
                backgroundimage = " "
            End If

            ' Each command runs c.exe from the program folder on the temp drive, which is found by
            ' splitting TEMP at the colon: C:\Users\x\AppData\Local\Temp gives C. The encoder's
            ' error stream is redirected into progress.txt.
            If ToolStripDropDownButton1.Text.IndexOf("mp3") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".mp3")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i " & logo & " -y " & acodepre1 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("avi") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".avi")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i " & logo & "  -y " & vcodepre1 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("wmv") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".wmv")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre2 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("gif") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".gif")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre3 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("wav") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".wav")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & acodepre2 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("wma") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".wma")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & acodepre3 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("flv") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".flv")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre4 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("swf") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".swf")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre5 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("mov") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".mov")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre6 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("3gp") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".3gp")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre7 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If ToolStripDropDownButton1.Text.IndexOf("mpg") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".mpg")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre8 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            ' MP4 variants are chosen by menu check marks rather than by the button text.
            If MP4ToolStripMenuItem.Checked = True Then
                outputfile = outputfile.Replace(".EXTENSION", ".mp4")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre9 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            ' The jpg command names no output file here, because its target comes from vcodepre10.
            If ToolStripDropDownButton1.Text.IndexOf("jpg") > -1 Then
                outputfile = outputfile.Replace(".EXTENSION", ".jpg")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre10 & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34) & vbCrLf & "jpg 2>" & Chr(34))
            End If
            If MP4WindowsPhoneToolStripMenuItem.Checked = True Then
                outputfile = outputfile.Replace(".EXTENSION", ".mp4")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre12 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If MP4iPhoneToolStripMenuItem.Checked = True Then
                outputfile = outputfile.Replace(".EXTENSION", ".mp4")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre13 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
            If MP4SonyPSPToolStripMenuItem.Checked = True Then
                outputfile = outputfile.Replace(".EXTENSION", ".mp4")
                runbat.Write(Chr(34) & Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\c.exe" & Chr(34) & " -i " & Chr(34) & GetShortPath(ListBox2.Items(0)) & Chr(34) & backgroundimage & " -i  " & logo & "  -y " & vcodepre14 & Chr(34) & outputfolder & "\temp\" & outputfile & Chr(34) & " 2>" & Chr(34) & Environ("tmp") & "\avcpro32\progress.txt" & Chr(34))
            End If
        End Using
        ' read.exe receives the length limit when one is set. Splitting " -t 120 " at " -t " gives
        ' "120 ", so the call ends in -t 120.
        If InStr(vcodepre11, "-t", CompareMethod.Binary) > 0 Then
            Shell(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\read.exe -t " & Split(vcodepre11, " -t ")(1), AppWinStyle.Hide)
        Else
            Shell(Split(Environ("tmp"), ":")(0) & ":\VelmeRel\AVC Professional\read.exe", AppWinStyle.Hide)
        End If
        ' Shell with AppWinStyle.Hide starts the batch hidden and returns at once. The reader is
        ' launched before the encoder.
        Shell(Environ("tmp") & "\avcpro32\run.bat", AppWinStyle.Hide)

        ' Stopping and then starting Timer2 makes its interval count from this launch even if it
        ' was already running.
        Timer2.Stop()
        Timer2.Start()
        Exit Sub
' This is reached from any error after the On Error GoTo. ToolStripButton22's click handler runs
' before the message, which names the format text and ListBox6's first item.
failed:
        ToolStripButton22.PerformClick()
        MsgBox("There was a problem with the conversion." & vbCrLf & "Cannot convert your file to " & ToolStripDropDownButton1.Text & "." & vbCrLf & vbCrLf & ListBox6.Items.Item(0), MsgBoxStyle.Exclamation)
    End Sub
End Class
