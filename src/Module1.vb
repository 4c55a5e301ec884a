Imports System.IO

''' <summary>
''' What Form1 and ShellCommande share: the trace, the trace window and the paths of the programs run.
''' </summary>
Module Module1

    ''' <summary>
    ''' Trace window, created by Form1.New under the debugger only. It holds one RichTextBox.
    ''' </summary>
    Public wcmd As Form
    Public keythreadexit As Boolean

    Public Sub wtrace(texte As String)
        wtrace(texte, Color.Black)
    End Sub

    Public Sub wtrace(texte As String, couleur As Color)
        Trace.WriteLine(texte)
        If wcmd IsNot Nothing AndAlso Not wcmd.IsDisposed Then
            Dim boite As RichTextBox = wcmd.Controls.OfType(Of RichTextBox).First()
            boite.SelectionStart = boite.TextLength
            boite.SelectionColor = couleur
            boite.AppendText(texte & vbCrLf)
        End If
    End Sub

    Public Sub wtrace(ex As Exception)
        wtrace(ex.ToString(), Color.Red)
    End Sub

    Public Function quote(texte As String) As String
        Return """" & texte & """"
    End Function

    Public Function get_youtubedl() As String
        Return get_programme("youtube-dl")
    End Function

    Public Function get_ffmpeg() As String
        Return get_programme("ffmpeg")
    End Function

    ''' <summary>
    ''' The program beside ConvYT.exe, else the first one on the PATH, else the bare name.
    ''' </summary>
    Private Function get_programme(nom As String) As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then nom &= ".exe"
        Dim dossiers As New List(Of String) From {Windows.Forms.Application.StartupPath}
        dossiers.AddRange(Environment.GetEnvironmentVariable("PATH").Split(Path.PathSeparator))
        For Each chemin In dossiers.Select(Function(dossier) Path.Combine(dossier, nom))
            If File.Exists(chemin) Then Return chemin
        Next
        Return nom
    End Function
End Module
