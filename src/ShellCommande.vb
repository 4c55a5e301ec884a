' Runs an external command-line tool on a worker thread and turns each line it writes into
' progress shown on WinForms controls. run binds the caller's controls, starts the thread and
' pumps the message loop until the thread stops. The thread starts the process with one stream
' redirected, and each line reaches SortieProcessus on a pool thread. SortieProcessus hands the
' line to SetText on the UI thread, which parses it according to tofexec into a status text and a
' fraction, then writes both to the bound controls. Cancellation passes through endthread, shared
' under accesslock between the UI loop and the output handler.
Imports System.IO
Imports System.Threading

Public Class ShellCommande
    Public Enum typeofexec
        x264
        ffmpeg
        ffmsindex
        dgindex
        mkvmerge
        projectx
        mp4box
        eac3to
        youtubedl
    End Enum
    Public Enum typeofout
        err
        standard
    End Enum

    ''' <summary>
    ''' Executable started by the worker thread, with arguments passed unchanged as its command
    ''' line.
    ''' </summary>
    Public filename As String
    Public cmd As String
    Public arguments As String
    Public source As String
    ''' <summary>
    ''' Untyped so that labels, status items, progress bars and rich text boxes can all be bound;
    ''' every later use of the bound control is late-bound.
    ''' </summary>
    Public out_form
    Public trace_form
    Public info_form
    Public s_duree As Double
    Public messagestr As String
    ''' <summary>
    ''' Chooses which stream is redirected; the other one is left to the process.
    ''' </summary>
    Public outmode As typeofout
    Private Shared sortOutput As System.Text.StringBuilder = Nothing
    Private Shared numOutputLines As Integer = 0

    ''' <summary>
    ''' Guards endthread, which run writes on the UI thread and SortieProcessus reads on the output
    ''' thread.
    ''' </summary>
    Private accesslock As Object = New Object
    Private endthread As Boolean = False

    ''' <summary>
    ''' Chooses the parser SetText applies to each line.
    ''' </summary>
    Public tofexec As typeofexec
    ''' <summary>
    ''' The controls bound by this instance's run call.
    ''' </summary>
    Private outputBlock
    Private traceblock
    Private infoBlock
    ''' <summary>
    ''' Created with the instance and started by run; a thread can be started only once, so each
    ''' instance runs one command.
    ''' </summary>
    Private t As Threading.Thread = New Threading.Thread(AddressOf mythread)

    Public Sub run()
        ' A control of none of the tested types leaves outputBlock Nothing, and SetText then
        ' writes nothing to it.
        If TypeOf out_form Is Label Then
            outputBlock = out_form
            outputBlock.Text = ""
        End If
        If TypeOf out_form Is ToolStripStatusLabel Then
            outputBlock = out_form
            outputBlock.Text = ""
        End If
        If TypeOf info_form Is ToolStripStatusLabel Then
            infoBlock = info_form
            infoBlock.Text = ""
        End If
        ' Progress bars are reset to 0..100 because SetText sets them to the fraction times 100.
        If TypeOf out_form Is ToolStripProgressBar Then
            outputBlock = out_form
            outputBlock.value = 0
            outputBlock.maximum = 100
        End If
        If TypeOf out_form Is ProgressBar Then
            outputBlock = out_form
            outputBlock.value = 0
            outputBlock.maximum = 100
        End If
        If TypeOf out_form Is RichTextBox Then
            outputBlock = out_form
        End If
        If trace_form IsNot Nothing Then
            If TypeOf trace_form Is RichTextBox Then traceblock = trace_form
            If TypeOf trace_form Is Label Then traceblock = trace_form
        End If
        ' When keythreadexit becomes True during the wait, endthread is raised so the next output
        ' line kills the process.
        keythreadexit = False
        t.Start()
        While t.ThreadState <> Threading.ThreadState.Stopped
            If keythreadexit Then
                SyncLock accesslock
                    endthread = True
                End SyncLock
            End If
            ' Required: SortieProcessus uses Invoke, which waits for the UI thread; without
            ' DoEvents here the UI thread would never run SetText and both threads would block.
            Application.DoEvents()
        End While
    End Sub


    Private Sub mythread()
        Dim p As Process = New Process
        p.StartInfo.FileName = filename
        p.StartInfo.Arguments = arguments
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.CreateNoWindow = True
        ' Must be False for stream redirection to work.
        p.StartInfo.UseShellExecute = False

        Select Case outmode
            Case typeofout.err
                p.StartInfo.RedirectStandardOutput = False
                p.StartInfo.RedirectStandardError = True
                p.Start()
                ' Set after Start because it needs a running process.
                p.PriorityClass = ProcessPriorityClass.Normal
                ' The handler is attached before BeginErrorReadLine, so no line is raised before
                ' it exists.
                AddHandler p.ErrorDataReceived, AddressOf SortieProcessus
                p.BeginErrorReadLine()
                ' The parameterless WaitForExit also waits for the asynchronous reads to reach end
                ' of stream, so every line has been delivered before the handler is removed.
                p.WaitForExit()
                RemoveHandler p.ErrorDataReceived, AddressOf SortieProcessus
            Case typeofout.standard
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = False
                p.Start()
                p.PriorityClass = ProcessPriorityClass.Normal
                AddHandler p.OutputDataReceived, AddressOf SortieProcessus
                p.BeginOutputReadLine()
                p.WaitForExit()
                RemoveHandler p.OutputDataReceived, AddressOf SortieProcessus
            Case Else
        End Select
        p.Close()
        p = Nothing
    End Sub

    Private Sub SortieProcessus(ByVal sendingProcess As Object,
            ByVal outLine As DataReceivedEventArgs)
        Try
            ' Data is Nothing at end of stream; empty lines are skipped as well.
            If Not String.IsNullOrEmpty(outLine.Data) Then
                ' Runs SetText on the UI thread that owns outputBlock (for a tool strip item, its
                ' strip), and waits until it returns.
                Call If(TypeOf outputBlock Is ToolStripItem, outputBlock.Owner, outputBlock).Invoke(New SetTextHandler(AddressOf SetText), outLine.Data)
            End If
            ' The kill check runs only when a line arrives, so a process that has stopped writing
            ' is not killed until it writes again.
            SyncLock accesslock
                If endthread Then
                    ' Kills the process started by this instance, whatever tofexec is.
                    sendingProcess.Kill()
                End If
            End SyncLock
        Catch
        End Try
    End Sub

    Private Sub SetText(ByVal s As String)
        ' Static locals in an instance method belong to the instance and persist between lines:
        ' ffmpeg's Duration line sets duree for later frame lines, and pos_en_s keeps the last
        ' fraction when a line holds none.
        Static duree As Double
        Static time As Date
        Static pos_en_s As Double

        Dim tt As String = messagestr
        Application.DoEvents()
        Select Case tofexec
            Case typeofexec.ffmsindex
                If InStr(s.ToLower, "indexing") Then
                    tt = tt & " " & s.Replace("Indexing, please wait...", "")
                    ' Val reads the leading number, e.g. " 37" gives 37 and so 0.37.
                    pos_en_s = Val(s.Replace("Indexing, please wait...", "")) / 100
                End If
            Case typeofexec.x264
                If InStr(s.ToLower, "frames") > 0 And InStr(s.ToLower, "fps") > 0 And InStr(s.ToLower, "eta") > 0 Then
                    ' For "[45.2%] 1234/5000 frames, 25.00 fps, eta 0:02:30" the brackets are at 1
                    ' and 7, so Mid takes 5 characters from 2, "45.2%". pos_en_s is not updated
                    ' for this tool.
                    tt = tt & " [" & Mid(s, InStr(s, "[") + 1, (InStr(s, "]") - 1) - InStr(s, "[")) & "]"
                End If
            Case typeofexec.dgindex
                If IsNumeric(s.Trim()) Then
                    tt = tt & " " & String.Format("{0}%", s.Trim())
                    pos_en_s = Val(s.Trim()) / 100
                End If
            Case typeofexec.eac3to
                'eac3to
                If System.Text.RegularExpressions.Regex.IsMatch(s.ToLower(), "^process: ") Then

                    tt = tt & " " & s.ToLower.Replace("process: ", "")
                    Try
                        ' Val stops at the first non-numeric character: "process: 42%" gives 42,
                        ' so 0.42.
                        pos_en_s = Val(s.ToLower.Replace("process: ", "")) / 100
                    Catch ex As Exception
                        wtrace(ex.Message)
                    End Try
                End If
            Case typeofexec.projectx
                'Audio : 0100 Progress  95%
                If Val(s.Trim) Then
                    tt = tt & " " & String.Format("{0}%", Val(s.Trim))
                    pos_en_s = Val(s.Trim) / 100
                End If
            Case typeofexec.mkvmerge
                If System.Text.RegularExpressions.Regex.IsMatch(s, "^Progress: ") Then
                    tt = tt & " " & s.Replace("Progress: ", "")
                    Try
                        pos_en_s = Val(s.Replace("Progress: ", "")) / 100
                    Catch ex As Exception
                        wtrace(ex.Message)
                    End Try
                End If

            Case typeofexec.mp4box
                If System.Text.RegularExpressions.Regex.IsMatch(s, "([0-9]{1,3})/([0-9]{1,3})") Then
                    Dim rx As New System.Text.RegularExpressions.Regex("([0-9]{1,3})/([0-9]{1,3})")
                    ' Split keeps the captured groups, so for "(25/100)" in_item(1) is "25" and
                    ' in_item(2) is "100"; the fraction is the first number over 100.
                    Dim in_item() As String = rx.Split(s)
                    pos_en_s = Val(in_item(1)) / 100
                End If

            Case typeofexec.youtubedl
                wtrace(s)
                If System.Text.RegularExpressions.Regex.IsMatch(s, "Destination:") Then
                    Dim rx As New System.Text.RegularExpressions.Regex("Destination:\s*")
                    Dim in_item() As String = rx.Split(s)
                    If in_item.Count > 0 Then
                        ' "[download] Destination: clip.mp4" splits into "[download] " and
                        ' "clip.mp4"; that name becomes the status and info text, and a file
                        ' already at that path is deleted.
                        tt = in_item(1)
                        infoBlock.text = in_item(1)
                        Application.DoEvents()

                        Try
                            If System.IO.File.Exists(in_item(1)) Then
                                System.IO.File.Delete(in_item(1))
                            End If
                        Catch ex As Exception
                            wtrace(ex)
                        End Try
                    End If

                ElseIf System.Text.RegularExpressions.Regex.IsMatch(s, "\[download\]") Then
                    ' The whole part of the percentage: "[download]  45.3% of ..." and "[download] 100%
                    ' of ..." split so that in_item(1) is "45" or "100", giving 0.45 or 1.
                    Dim rx As New System.Text.RegularExpressions.Regex("([0-9]{1,3})(\.[0-9]{1,3})?%")
                    Dim in_item() As String = rx.Split(s)

                    Try
                        pos_en_s = Val(in_item(1)) / 100
                    Catch ex As Exception
                        wtrace(ex)
                    End Try

                End If

            Case typeofexec.ffmpeg
                If InStr(s.ToLower, "unknown error occurred") Then
                    ' MsgBox runs on the UI thread inside Invoke, so the output thread waits until
                    ' it is dismissed.
                    MsgBox("Erreur d'encodage")
                    wtrace("FFMPEG 'Unknown error occurred'")
                End If
                If InStr(s.ToLower, "video input from AviSynth 2.5.8 is not supported".ToLower) Then
                    MsgBox("Erreur d'encodage")
                    wtrace("FFMPEG 'Video input from AviSynth 2.5.8 is not supported'")
                End If
                If InStr(s, "Duration:") Then
                    ' The offset of 10 skips "Duration: "; from "Duration: 00:01:30.00," the ten
                    ' characters "00:01:30.0" give duree = 90.
                    time = CType(Mid(s, InStr(s, "Duration:") + 10, 10), Date)
                    duree = time.Second + (time.Minute * 60) + (time.Hour * 60 * 60) + (time.Millisecond / 1000)

                End If
                If System.Text.RegularExpressions.Regex.IsMatch(s, "^frame=") Then

                    Dim rx As New System.Text.RegularExpressions.Regex("[a-zA-Z]{1,8}=")
                    Dim temps() As String = rx.Split(s)
                    ' Splitting "frame=  100 fps= 25 q=28.0 size=  1024kB time=00:00:04.00
                    ' bitrate=..." at each "name=" puts the time field at index 5. "00:00:04.00"
                    ' gives 4 s, so with duree 90 the text is "[4.44%]".
                    Dim s_temps_frame() As String = temps(5).Split(":")

                    Dim temps_frame As Double = (Val(s_temps_frame(0)) * 60 * 60) + (Val(s_temps_frame(1)) * 60) + Val(s_temps_frame(2))
                    Try
                        ' The text and pos_en_s are both capped at 100%.
                        tt = tt & " [" & IIf((temps_frame / duree) > 1, Format(1, "0.00%"), Format((temps_frame / duree), "0.00%")).ToString & "]"
                        pos_en_s = Math.Min(temps_frame / duree, 1)
                    Catch ex As Exception
                    End Try
                End If

                If System.Text.RegularExpressions.Regex.IsMatch(s, "^size=") Then

                    Dim rx As New System.Text.RegularExpressions.Regex("[a-zA-Z]{1,8}=")
                    Dim temps() As String = rx.Split(s)
                    ' A line starting "size=" has time as its second field, "size=  512kB
                    ' time=00:00:10.00 ...", so it is at index 2.
                    Dim s_temps_frame() As String = temps(2).Split(":")
                    Dim temps_frame As Double = (Val(s_temps_frame(0)) * 60 * 60) + (Val(s_temps_frame(1)) * 60) + Val(s_temps_frame(2))
                    Try
                        tt = tt & " [" & IIf((temps_frame / duree) > 1, Format(1, "0.00%"), Format((temps_frame / duree), "0.00%")).ToString & "]"
                        pos_en_s = Math.Min(temps_frame / duree, 1)
                    Catch ex As Exception
                    End Try
                End If

            Case Else
        End Select

        If TypeOf out_form Is Label Then
            outputBlock.Text = tt
        End If
        If TypeOf out_form Is ToolStripStatusLabel Then
            ' A status label shows a fixed marker rather than the parsed text.
            outputBlock.Text = "****"
        End If
        If TypeOf out_form Is ToolStripProgressBar Then
            ' The fraction is scaled to the 0..100 range set in run, e.g. 0.4444 gives 44.
            outputBlock.value = CInt(pos_en_s * 100)

        End If
        If TypeOf out_form Is ProgressBar Then
            outputBlock.value = CInt(pos_en_s * 100)
        End If
        If TypeOf out_form Is RichTextBox Then
            CType(outputBlock, RichTextBox).AppendText(tt & vbCrLf)
        End If
        If traceblock IsNot Nothing Then
            ' Only a rich text box trace gets output; a Label bound as trace receives nothing
            ' here.
            If TypeOf trace_form Is RichTextBox Then
                Dim couleur As Color = Color.Black
                Select Case tofexec
                    Case typeofexec.ffmpeg
                        ' Checks are case-sensitive and later ones override earlier ones, so a
                        ' line holding both "error" and "warning" is yellow.
                        If InStr(s, "error") Then couleur = Color.Red
                        If InStr(s, "warning") Then couleur = Color.Yellow
                        If s.StartsWith("[libx264") Then couleur = Color.Blue
                    Case typeofexec.mkvmerge
                    Case Else
                End Select
                colortextrichbox(s & vbCrLf, couleur)
                traceblock.scrolltocaret()
            End If
        End If


    End Sub


    Private Delegate Sub SetTextHandler(ByVal s As String)


    Public Sub colortextrichbox(ByVal t As String, ByVal c As Color)
        If traceblock IsNot Nothing Then
            CType(traceblock, RichTextBox).AppendText(t)
            ' A rich text box stores each vbCrLf as one character, so the appended text is its
            ' visible length plus 1. "abc" & vbCrLf appended to 6 characters gives TextLength 10
            ' and selects 3 characters from 6, leaving the line break uncoloured.
            CType(traceblock, RichTextBox).Select(CType(traceblock, RichTextBox).TextLength - t.Replace(vbCrLf, "").Length - 1, t.Replace(vbCrLf, "").Length)
            CType(traceblock, RichTextBox).SelectionColor = c
        End If

    End Sub

    Protected Overrides Sub Finalize()
        Try
            ' Stops the worker if it is still running when the instance is collected; failures are
            ' traced rather than thrown from the finalizer.
            t.Abort()
            t.Join()
        Catch ex As Exception
            wtrace(ex.Message)
        End Try
    End Sub
End Class
