' A Windows Forms front end for a command-line downloader whose path comes from get_youtubedl.
' Button2 or Ctrl+G runs it with -F and fills ListView1 with format rows. Button1 and Button3 ask
' for a folder, join the checked rows' format ids and pass them to getVideo, which hands the
' command line to ShellCommande with ProgressBar1 and the status label as its outputs. Button3
' adds audio options read from My.Settings, which the setup dialog edits and saves. formActivate
' disables the controls around each run.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System

Public Class Form1

    Public _sw As StreamWriter
    Public _tl As Diagnostics.TextWriterTraceListener

    Public Sub New()
        InitializeComponent()

        If Not Debugger.IsAttached Then
            ' Opened with append False, so each launch overwrites the previous log. Clearing the
            ' listeners first sends Trace output only to this file, and AutoFlush puts each line
            ' on disk even if the program ends through End.
            _sw = New StreamWriter(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "video2mp4.log"), False)
            _tl = New Diagnostics.TextWriterTraceListener(_sw)

            Diagnostics.Trace.Listeners.Clear()
            Diagnostics.Trace.Listeners.Add(_tl)
            Diagnostics.Trace.AutoFlush = True
        Else
            ' Under a debugger no log file is opened and _sw and _tl stay Nothing; a separate
            ' window filled by a RichTextBox is shown instead.
            wcmd = New System.Windows.Forms.Form
            wcmd.Show()
            Dim texte As New RichTextBox
            texte.Dock = DockStyle.Fill
            wcmd.Controls.Add(texte)
        End If

        wtrace(Windows.Forms.Application.ProductName)
        ' Underlines the product name with as many asterisks as it has characters, e.g. a
        ' 9-character name gives "*********".
        wtrace(StrDup(Len(Windows.Forms.Application.ProductName), "*"))

    End Sub

    ''' <summary>
    ''' Handles both buttons, and Ctrl+D and Ctrl+A call it directly; only the sender's name, read
    ''' late-bound, decides whether audio options are added.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button3.Click
        wtrace(sender.name)
        Dim typeElement As String = ""
        If sender.name = "Button3" Then
            ' A quality above 9 is sent with a "k" suffix, so 128 becomes "128k", while 5 stays
            ' "5". Quoting the ffmpeg path keeps spaces in it intact, and " -k" is added when
            ' keeping the video is set.
            typeElement = String.Format(" -x --ffmpeg-location {0} --audio-format {1} --audio-quality {2}{3}", quote(get_ffmpeg()), My.Settings.Audio_Format,
                                IIf(My.Settings.Audio_Quality > 9, String.Format("{0}k", My.Settings.Audio_Quality), String.Format("{0}", My.Settings.Audio_Quality)),
                                IIf(My.Settings.Audio_VideoPreserve = True, " -k", ""))
        End If

        Dim FolderDialog As New System.Windows.Forms.FolderBrowserDialog
        With FolderDialog
            .Description = "Dossier de sauvegarde"
            .ShowNewFolderButton = False
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyVideos)
        End With

        If (FolderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor

            Dim liste_formats As New List(Of String)

            For Each itm As ListViewItem In ListView1.Items
                If itm.Checked = True Then
                    wtrace(itm.Text)
                    ' The tag holds the format id taken from the first column of the -F listing.
                    liste_formats.Add(itm.Tag)
                End If
            Next

            ' Two checked rows with tags 137 and 140 give "137,140".
            Dim formats As String = String.Join(",", liste_formats)

            formActivate(False)


            ' Count on a String counts its characters, so it is zero only when no row was checked,
            ' and then "best" is requested.
            If formats.Count = 0 Then
                getVideo(FolderDialog.SelectedPath, TextBox1.Text, "best", typeElement)
            Else
                getVideo(FolderDialog.SelectedPath, TextBox1.Text, formats, typeElement)

            End If

            formActivate(True)
            Me.Cursor = Cursors.Default
            ProgressBar1.Value = 0
        End If
    End Sub

    Public Sub getVideo(destpath As String, url As String, format_id As String, Optional audio As String = "")
        ' A slash is appended when the folder lacks one, so "C:\Videos" becomes "C:\Videos/".
        ' Double quotes are removed from the URL so it cannot close the surrounding quotes. The
        ' audio text starts with a space and is appended after --no-continue.
        Dim argument As String = String.Format("-o ""{0}%(title)s%(format_id)s%(format)s.%(ext)s"" ""{1}"" --restrict-filenames -f {2} --no-continue" & audio, destpath + IIf(destpath.EndsWith("/"), "", "/"), url.Replace("""", ""), format_id)
        wtrace(String.Format("{0} {1}", quote(get_youtubedl), argument), Color.Red)

        Dim cmd As New ShellCommande
        With cmd
            .filename = get_youtubedl()
            .arguments = argument.TrimStart(" ")
            .tofexec = ShellCommande.typeofexec.youtubedl
            .outmode = ShellCommande.typeofout.standard
            .out_form = ProgressBar1
            .messagestr = ""
            .trace_form = ToolStripStatusLabel1
            .info_form = ToolStripStatusLabel1
            .run()
        End With
        cmd = Nothing

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Cursor = Cursors.WaitCursor

        formActivate(False)

        Dim p As Process = New Process()
        p.StartInfo.FileName = get_youtubedl()
        ' -F asks the downloader for the list of available formats instead of downloading.
        p.StartInfo.Arguments = String.Format("-F ""{0}""", TextBox1.Text.Replace("""", ""))
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.Start()

        Dim sr As StreamReader = p.StandardOutput
        Dim serr As StreamReader = p.StandardError
        ' Read at the same time as the output, so a full error pipe cannot block the downloader.
        serr.ReadToEndAsync()


        ' ReadToEnd returns once the process closes its output, normally when it exits; the Kill
        ' below only covers a process still running after that.
        Dim resultatcmd = sr.ReadToEnd()
        If Not p.HasExited Then
            Try
                p.Kill()
            Catch ex As Exception
                ' It ended between HasExited and Kill.
            End Try
        End If
        serr.Close()
        sr.Close()
        p.Close()

        ' Splitting on LF alone leaves any CR at the end of each line.
        Dim tmp_resultatcmd() As String = resultatcmd.Split(vbLf)

        ListView1.Items.Clear()
        For Each ligne In tmp_resultatcmd
            wtrace(ligne)
            ' Only lines starting with one to three digits count as format rows. Each row is split
            ' on runs of 2 to 10 whitespace characters and must give at least four fields; others are
            ' skipped.
            If Regex.IsMatch(ligne, "^[0-9]{1,3}") Then
                ' A row such as "137   mp4   1920x1080   DASH video" splits into id, extension,
                ' resolution and note; single spaces inside the note are kept because the
                ' separator needs at least two whitespace characters.
                Dim separateur As New System.Text.RegularExpressions.Regex("\s{2,10}")
                Dim divideligne() As String = separateur.Split(ligne)
                If divideligne.Count < 4 Then Continue For
                Dim itm As New ListViewItem
                itm.Text = divideligne(0)
                itm.Tag = divideligne(0)
                With itm
                    .SubItems.Add(divideligne(1))
                    .SubItems.Add(divideligne(2))
                    .SubItems.Add(divideligne(3))
                End With
                ListView1.Items.Add(itm)
            End If
        Next

        formActivate(True)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub ToolStripStatusLabel1_DoubleClick(sender As Object, e As EventArgs) Handles ToolStripStatusLabel1.DoubleClick
        ' Only when the label's text names an existing file is its folder opened in Explorer.
        If File.Exists(sender.text) = True Then
            wtrace(Path.GetDirectoryName(sender.text))
            Shell("explorer.exe """ & Path.GetDirectoryName(sender.text) & """", AppWinStyle.NormalFocus)
        End If
    End Sub

    ''' <summary>
    ''' With etat False, every top-level control except TabControls and TabPages is disabled, along
    ''' with its direct children and the controls on each TabPage. StatusStrip1 and the form itself
    ''' are set back to enabled after the loop, so the status bar stays usable during a run.
    ''' </summary>
    Sub formActivate(etat As Boolean)

        For Each c In Me.Controls
            If TypeOf (c) Is TabControl Then
                c.enabled = True
            ElseIf TypeOf (c) Is TabPage Then
                c.enabled = True
            Else
                c.enabled = etat
            End If

            For Each d In c.controls
                d.enabled = etat
                If TypeOf (d) Is TabPage Then
                    For Each e In d.controls
                        e.enabled = etat
                    Next
                End If
            Next
        Next
        Me.Enabled = True

        StatusStrip1.Enabled = True

    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The Ctrl+Shift checks must come before the Ctrl-only ones, since Ctrl+Shift+A would also
        ' match the Ctrl+A test below.
        If e.Control And e.Shift And e.KeyCode = Keys.A Then
            For Each liste As ListViewItem In ListView1.Items
                liste.Checked = True
            Next
        ElseIf e.Control And e.Shift And e.KeyCode = Keys.D Then
            For Each liste As ListViewItem In ListView1.Items
                liste.Checked = False
            Next
        ElseIf e.Control And e.KeyCode = Keys.I Then
            For Each liste As ListViewItem In ListView1.Items
                liste.Checked = Not liste.Checked
            Next
        ElseIf e.Control And e.KeyCode = Keys.G Then
            Button2_Click(Button2, Nothing)
        ElseIf e.Control And e.KeyCode = Keys.D Then
            Button1_Click(Button1, Nothing)
        ElseIf e.Control And e.KeyCode = Keys.A Then
            ' Passing Button3 as sender makes Button1_Click add the audio options.
            Button1_Click(Button3, Nothing)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click
        ' Opens the label's text in Internet Explorer through late-bound COM automation.
        Dim ie = CreateObject("InternetExplorer.Application")
        ie.Visible = True
        ie.Navigate(sender.text)
    End Sub

    Private Sub SetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupToolStripMenuItem.Click
        Dim mysetup As New setup
        mysetup.TextBox1.Text = My.Settings.Audio_Quality
        mysetup.CheckBox1.Checked = My.Settings.Audio_VideoPreserve
        mysetup.ComboBox1.SelectedItem = My.Settings.Audio_Format

        If (mysetup.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            ' A negative entry is stored as its absolute value, so "-5" is saved as 5.
            Dim quality As Integer = Math.Abs(CInt(mysetup.TextBox1.Text))

            My.Settings.Audio_Quality = quality
            My.Settings.Audio_VideoPreserve = mysetup.CheckBox1.Checked
            My.Settings.Audio_Format = mysetup.ComboBox1.SelectedItem

            My.Settings.Save()
        End If

        ' The dialog is disposed whether it was confirmed or cancelled.
        mysetup.Dispose()
    End Sub

    ''' <summary>
    ''' End stops the program at once without raising FormClosing; the log survives because
    ''' Trace.AutoFlush is on.
    ''' </summary>
    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitToolStripMenuItem.Click
        End
    End Sub

    Private Sub AProposDeConvYTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AProposDeConvYTToolStripMenuItem.Click
        AboutBox1.ShowDialog(Me)
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        formActivate(False)

        Dim p As Process = New Process()
        p.StartInfo.FileName = get_youtubedl()
        ' -U asks the downloader to update itself; output is read the same way as in
        ' Button2_Click.
        p.StartInfo.Arguments = "-U"
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.CreateNoWindow = True
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.Start()

        Dim sr As StreamReader = p.StandardOutput
        Dim serr As StreamReader = p.StandardError
        ' Read at the same time as the output, so a full error pipe cannot block the downloader.
        serr.ReadToEndAsync()


        Dim resultatcmd = sr.ReadToEnd()
        If Not p.HasExited Then
            Try
                p.Kill()
            Catch ex As Exception
                ' It ended between HasExited and Kill.
            End Try
        End If
        serr.Close()
        sr.Close()
        p.Close()

        ' InStr returns the match position, so any nonzero result counts as true and means no
        ' update was made.
        If InStr(resultatcmd, "up-to-date") Then
            MsgBox("Pas de mise à jour disponible")
        Else
            ' Takes the first run of digits with optional dot- or comma-separated groups, so
            ' "Updating to version 1.2.3" yields "1.2.3"; without any number no message is shown.
            Dim Match1 As Match = Regex.Match(resultatcmd, "\d+(?:[.,]\d+)*")

            wtrace(resultatcmd)

            If Match1.Success Then
                MsgBox(String.Format("Mise à jour youtube-dl {0} effectuée", Match1.Groups(0).Value))
            End If
        End If

        formActivate(True)
        Me.Cursor = Cursors.Default

    End Sub
End Class
