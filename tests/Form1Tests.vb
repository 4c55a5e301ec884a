''' <summary>The main window's jobs: start, list the formats, download as video or audio, check keys.</summary>
Public Class Form1Tests

    <Fact>
    Public Sub Demarrage_ouvre_la_fenetre_et_titre_le_journal()
        Dim f = Ouvrir()
        Assert.True(f.Visible)
        Assert.Equal("ConvYT", f.Text)
        Fermer(f)
        Dim journal = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "video2mp4.log")
        ' The log is read only after Fermer has closed the form's log writer. Its first two lines
        ' must be the title "ConvYT" and a row of six asterisks.
        Assert.Equal({"ConvYT", "******"}, File.ReadLines(journal).Take(2))
    End Sub

    <Fact>
    Public Sub Liste_les_formats_dune_url_entre_guillemets()
        Dim f = Ouvrir()
        Try
            ' The URL is wrapped in double quotes, so the listing has to accept a quoted address.
            Controle(Of TextBox)(f, "TextBox1").Text = """" & Site & """"
            Controle(Of Button)(f, "Button2").PerformClick()
            Dim lignes = Controle(Of ListView)(f, "ListView1").Items.Cast(Of ListViewItem)
            ' Each row's Tag holds its format code, and the rows keep the order 140, 137, 18.
            Assert.Equal({"140", "137", "18"}, lignes.Select(Function(l) CStr(l.Tag)))
            Assert.Equal({"140", "m4a", "audio only", "DASH audio,"}, lignes.First().SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
            ' A page whose only format row has three fields, "240p  mp4  240p", lists nothing.
            Controle(Of TextBox)(f, "TextBox1").Text = Site.Replace("clip.mpd", "clip.html")
            Controle(Of Button)(f, "Button2").PerformClick()
            ' lignes is a lazy Cast query over Items, so it reads the list again here, after the
            ' second click has cleared it.
            Assert.Empty(lignes)
            ' Button2 is enabled again once a listing that found nothing is done.
            Assert.True(Controle(Of Button)(f, "Button2").Enabled)
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Video_telecharge_les_formats_coches_et_montre_le_dernier()
        Dim f = Ouvrir()
        Try
            Dim liste = Lister(f)
            liste.Items(0).Checked = True
            liste.Items(1).Checked = True
            Dim videos = Dossier()
            ' Dossier has already queued the OK answer for the folder dialog that Ctrl+D opens, so
            ' the download runs straight into the new videos folder.
            Touches(f, "ctrl+d")
            Assert.Equal({"clip137137_-_320x240_DASH_video.mp4", "clip140140_-_audio_only_DASH_audio.m4a"}, Fichiers(videos))
            ' Format 140 is row 0 and 137 is row 1, so the status label shows the file of the last
            ' checked row.
            Assert.Equal(Path.Combine(videos, "clip137137_-_320x240_DASH_video.mp4"), Etat(f).Text)
            ' The last progress line, "[download] 100% of ...", leaves the bar full.
            f.getVideo(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()), Site, "140")
            Assert.Equal(100, Controle(Of ProgressBar)(f, "ProgressBar1").Value)
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Video_sans_format_coche_telecharge_best()
        Dim f = Ouvrir()
        Try
            Controle(Of TextBox)(f, "TextBox1").Text = Site
            Dim videos = Dossier()
            ' With no row checked, Button1 downloads format 18, the last row of the listing.
            Controle(Of Button)(f, "Button1").PerformClick()
            Assert.Equal({"clip1818_-_320x240_DASH_video.mp4"}, Fichiers(videos))
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Audio_donne_un_mp3_avec_les_reglages_par_defaut()
        Dim f = Ouvrir()
        Try
            Lister(f).Items(0).Checked = True
            Dim videos = Dossier()
            Touches(f, "ctrl+a")
            ' Under the default settings only the mp3 remains, because the downloaded m4a is not
            ' kept.
            Assert.Equal({"clip140140_-_audio_only_DASH_audio.mp3"}, Fichiers(videos))
        Finally
            Fermer(f)
        End Try
    End Sub

    <Fact>
    Public Sub Les_touches_inversent_cochent_et_decochent_tout()
        Dim f = Ouvrir()
        Try
            Dim liste = Lister(f)
            Dim coches = Function() liste.Items.Cast(Of ListViewItem).Select(Function(l) l.Checked).ToArray()
            liste.Items(0).Checked = True
            Touches(f, "ctrl+i")
            Assert.Equal({False, True, True}, coches())
            ' Ctrl+Shift+D unchecks every row, and Ctrl+Shift+A then checks every row.
            Touches(f, "ctrl+shift+d")
            Assert.Equal({False, False, False}, coches())
            Touches(f, "ctrl+shift+a")
            Assert.Equal({True, True, True}, coches())
        Finally
            Fermer(f)
        End Try
    End Sub
End Class
