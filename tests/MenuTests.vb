Imports System.Configuration
Imports System.Reflection

''' <summary>The context menu's jobs and the status bar's: setup, update, about, quit, the folder, the link.</summary>
Public Class MenuTests

    <Fact>
    Public Sub Setup_garde_la_qualite_en_absolu_apres_redemarrage_et_Audio_sen_sert()
        Dim f = Ouvrir()
        Try
            Lister(f).Items(0).Checked = True
            ' The quality is entered as -5, and the dialog must then show it as 5.
            Regler(f, "-5", True, "opus")
            ' What a restart does: the settings are read again from where My.Settings.Save wrote them.
            CType(GetType(Form1).Assembly.GetType("ConvYT.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase).Reload()
            ' This read comes after Reload, so it shows what was saved, not values held in memory.
            Assert.Equal({"5", "True", "opus"}, LireSetup(f))
            Dim videos = Dossier()
            ' Button3 runs the audio job with the reloaded settings: keeping the video leaves the
            ' m4a beside the opus.
            Controle(Of Button)(f, "Button3").PerformClick()
            Assert.Equal({"clip140140_-_audio_only_DASH_audio.m4a", "clip140140_-_audio_only_DASH_audio.opus"}, Fichiers(videos))
        Finally
            ' This runs in Finally to restore the defaults (128, False, mp3), which the mp3 test
            ' in Form1Tests relies on.
            Regler(f, "128", False, "mp3")
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Setup_annule_ne_change_rien()
        Dim f = Ouvrir()
        Try
            Dim avant = LireSetup(f)
            ' With ok:=False the dialog closes with Cancel, so none of the values typed into it
            ' may be stored.
            Regler(f, "7", True, "wav", ok:=False)
            Assert.Equal(avant, LireSetup(f))
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Update_dit_quil_ny_a_pas_de_mise_a_jour()
        Dim f = Ouvrir()
        Try
            Dim message As String = Nothing
            Repondre(Sub(d)
                         ' The message text is read through reflection from the dialog's private
                         ' field msgbox_text.
                         message = d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                         ' Single fails unless the message box has exactly one button.
                         d.Controls.OfType(Of Button).Single().PerformClick()
                     End Sub)
            ' The click blocks in the modal loop, and the timer set up by Repondre answers from
            ' inside that loop.
            Menu(f, "UpdateToolStripMenuItem").PerformClick()
            Assert.Equal("Pas de mise à jour disponible", message)
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub A_propos_montre_la_boite_et_OK_la_ferme()
        Dim f = Ouvrir()
        Try
            Dim boite As Form = Nothing
            Repondre(Sub(d)
                         boite = d
                         d.AcceptButton.PerformClick()
                     End Sub)
            Menu(f, "AProposDeConvYTToolStripMenuItem").PerformClick()
            Assert.IsType(Of AboutBox1)(boite)
            ' Clicking OK must leave the about box hidden.
            Assert.False(boite.Visible)
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Double_clic_sur_le_fichier_ouvre_son_dossier()
        Dim f = Ouvrir()
        Dim chemin = Environment.GetEnvironmentVariable("PATH")
        Try
            ' An explorer.exe ahead of the stand-in's on the PATH, that notes what it is asked to open.
            Dim dossier = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
            ' The script writes its arguments into the file "ouvert" in the same folder.
            File.WriteAllText(Path.Combine(dossier, "explorer.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > " & Path.Combine(dossier, "ouvert") & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(dossier, "explorer.exe")).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", dossier & Path.PathSeparator & chemin)
            Dim etiquette = Etat(f)
            ' The label holds a file path, and a double-click must open the folder that contains
            ' it.
            etiquette.Text = Path.Combine(dossier, "explorer.exe")
            Attendre(200)
            ' The point 10,5 inside the label is converted to screen coordinates through the strip
            ' that owns the label.
            Dim centre = etiquette.Owner.PointToScreen(New Drawing.Point(etiquette.Bounds.X + 10, etiquette.Bounds.Y + 5))
            ' The two clicks are 80 ms apart, and the one-second sleep gives the script time to
            ' write its file.
            Xdotool(String.Format("mousemove {0} {1} click --repeat 2 --delay 80 1 sleep 1", centre.X, centre.Y))
            ' Trim removes the newline that echo appends.
            Assert.Equal(dossier, File.ReadAllText(Path.Combine(dossier, "ouvert")).Trim())
        Finally
            Environment.SetEnvironmentVariable("PATH", chemin)
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Le_lien_est_ouvert_par_Internet_Explorer()
        Dim f = Ouvrir()
        Dim sortie As New StringWriter()
        Dim console = System.Console.Out
        Try
            System.Console.SetOut(sortie)
            Controle(Of StatusStrip)(f, "StatusStrip1").Items("ToolStripStatusLabel2").PerformClick()
            Assert.Equal("http://www.monsite.example", sortie.ToString().Trim())
        Finally
            System.Console.SetOut(console)
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Quit_termine_le_programme()
        ' The program runs in a separate process under mono, because Quit ends the whole process.
        Dim programme = Process.Start("mono", GetType(Form1).Assembly.Location)
        ' A right-click at 300,200 opens the context menu, and Up then Return must land on Quit.
        Process.Start("xdotool", "search --sync --onlyvisible --name ^ConvYT$ mousemove --window %1 300 200 click 3 sleep 1 key Up Return").WaitForExit(20000)
        ' The test passes only if the program exits within ten seconds.
        Assert.True(programme.WaitForExit(10000))
    End Sub
End Class
