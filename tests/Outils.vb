Imports System.Threading

''' <summary>
''' Drives Form1 as a user does under Xvfb: keys and clicks through xdotool, and each dialog that a
''' job opens answered from within its own modal loop.
''' </summary>
Module Outils
    Public Const Site As String = "http://127.0.0.1:8765/clip.mpd"

    Public Function Ouvrir() As Form1
        Dim f As New Form1()
        f.Show()
        Attendre(200)
        Return f
    End Function

    ''' <summary>Closes the window and its log, which the next Form1 rewrites.</summary>
    Public Sub Fermer(f As Form1)
        f.Close()
        f._sw.Close()
        Attendre(200)
    End Sub

    Public Function Controle(Of T As Control)(f As Form, nom As String) As T
        Return CType(f.Controls.Find(nom, True).Single(), T)
    End Function

    Public Function Etat(f As Form) As ToolStripItem
        Return Controle(Of StatusStrip)(f, "StatusStrip1").Items("ToolStripStatusLabel1")
    End Function

    Public Function Menu(f As Form, nom As String) As ToolStripItem
        Return f.ContextMenuStrip.Items(nom)
    End Function

    Public Sub Attendre(ms As Integer)
        Dim fin = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop Until Now > fin
    End Sub

    ''' <summary>Runs xdotool and pumps the messages, so that a job its input starts runs to its end.</summary>
    Public Sub Xdotool(arguments As String)
        Dim x = Process.Start("xdotool", arguments)
        Do
            Application.DoEvents()
        Loop Until x.HasExited
        Attendre(300)
    End Sub

    Public Sub Touches(f As Form, touches As String)
        f.Activate()
        Xdotool(String.Format("windowfocus --sync {0} key {1}", f.Handle, touches))
    End Sub

    ''' <summary>Hands the next modal dialog to reponse while it is open.</summary>
    Public Sub Repondre(reponse As Action(Of Form))
        Dim minuterie As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler minuterie.Tick, Sub()
                                       Dim dialogue = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.Modal)
                                       If dialogue Is Nothing Then Return
                                       minuterie.Dispose()
                                       reponse(dialogue)
                                   End Sub
        minuterie.Start()
    End Sub

    ''' <summary>
    ''' A new folder that the folder dialog shows selected (Mono's takes the videos folder under the
    ''' desktop from XDG_*_DIR), and the answer OK to that dialog.
    ''' </summary>
    Public Function Dossier() As String
        Dim bureau = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim videos = Directory.CreateDirectory(Path.Combine(bureau, "videos")).FullName
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", bureau)
        Environment.SetEnvironmentVariable("XDG_VIDEOS_DIR", videos)
        Repondre(Sub(d) d.AcceptButton.PerformClick())
        Return videos
    End Function

    Public Function Fichiers(dossier As String) As IEnumerable(Of String)
        Return Directory.GetFiles(dossier).Select(Function(c) Path.GetFileName(c)).OrderBy(Function(n) n)
    End Function

    ''' <summary>Types the stand-in site's URL and lists its formats with Ctrl+G.</summary>
    Public Function Lister(f As Form) As ListView
        Controle(Of TextBox)(f, "TextBox1").Text = Site
        Touches(f, "ctrl+g")
        Return Controle(Of ListView)(f, "ListView1")
    End Function

    ''' <summary>Fills the setup dialog, opened from the menu, and closes it with OK or Cancel.</summary>
    Public Sub Regler(f As Form, qualite As String, garder As Boolean, format As String, Optional ok As Boolean = True)
        Repondre(Sub(d)
                     Controle(Of TextBox)(d, "TextBox1").Text = qualite
                     Controle(Of CheckBox)(d, "CheckBox1").Checked = garder
                     Controle(Of ComboBox)(d, "ComboBox1").SelectedItem = format
                     If ok Then d.AcceptButton.PerformClick() Else d.CancelButton.PerformClick()
                 End Sub)
        Menu(f, "SetupToolStripMenuItem").PerformClick()
    End Sub

    ''' <summary>What the setup dialog shows when it opens: quality, keep the video, format.</summary>
    Public Function LireSetup(f As Form) As String()
        Dim valeurs As String() = Nothing
        Repondre(Sub(d)
                     valeurs = {Controle(Of TextBox)(d, "TextBox1").Text, Controle(Of CheckBox)(d, "CheckBox1").Checked.ToString(),
                                Controle(Of ComboBox)(d, "ComboBox1").SelectedItem}
                     d.CancelButton.PerformClick()
                 End Sub)
        Menu(f, "SetupToolStripMenuItem").PerformClick()
        Return valeurs
    End Function
End Module
