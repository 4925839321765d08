''' <summary>
''' Drives the shared Form3's tray menu through PerformClick: presets, the title banner, sounds,
''' language, help and About. Each click that builds a wallpaper is followed by Attendre_fond_ecran,
''' which pumps events until nb_imagemagick returns to zero, so the assertions see finished files.
''' Tests that change shared state click it back at the end.
''' </summary>
<Collection("Programme")>
Public Class MenuTests
    Public Sub New(ByVal p As Programme)
    End Sub

    <Fact>
    Public Sub Modes_predefinis()
        ' Each preset writes its settings to the shared INI and builds a wallpaper with them.
        Dim presets = {
            (Form3.FullScreenToolStripMenuItem, "1", "False", "False", "WallPaper.bmp"),
            (Form3.SpécialToolStripMenuItem, "7", "True", "True", "WallPaper_titre.bmp"),
            (Form3.CartoonToolStripMenuItem, "7", "False", "True", "WallPaper_titre.bmp"),
            (Form3.DefaultToolStripMenuItem, "7", "False", "True", "WallPaper_titre.bmp")}
        For Each preset In presets
            ' Deleting the expected output first means File.Exists below proves that this click
            ' made the file, not an earlier test.
            File.Delete(Repertoire_utilisateur & preset.Item5)
            preset.Item1.PerformClick()
            Programme.Attendre_fond_ecran()
            Assert.Equal(preset.Item2, lireINI(Fich_Config_Dropb_INI, "Param", "ResolutionMAX"))
            Assert.Equal(preset.Item3, lireINI(Fich_Config_Dropb_INI, "Param", "FileName"))
            Assert.Equal(preset.Item4, lireINI(Fich_Config_Dropb_INI, "Param", "Around"))
            ' nm_imagemagick names the file that the queued steps produced last.
            Assert.Equal(Repertoire_utilisateur & preset.Item5, nm_imagemagick)
            Assert.True(File.Exists(nm_imagemagick))
        Next
        ' Default ran last in the loop, so this is the value it leaves behind.
        Assert.Equal("5", lireINI(Fich_Config_Dropb_INI, "Param", "Choice_Around"))
        ' Cartoon first shrinks the picture to fit 800x600.
        Using i As Image = Image.FromFile(Repertoire_utilisateur & "tmpA1.jpg")
            Assert.True(i.Width <= 800 And i.Height <= 600)
        End Using
    End Sub

    <Fact>
    Public Sub Bandeau_du_nom_de_fichier()
        ' Special draws the picture's name in style 1 as a banner across the foot of the screen.
        File.Delete(Fond_filtre_2)
        Form3.SpécialToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Using banniere As Image = Image.FromFile(Fond_filtre_2)
            ' The banner is as wide as the primary screen and 95 pixels high.
            Assert.Equal(New Size(Screen.PrimaryScreen.Bounds.Width, 95), banniere.Size)
        End Using
        Using fond As New Bitmap(nm_imagemagick), sans As New Bitmap(Repertoire_utilisateur & "MASK_special.jpg")
            ' Sixty pixels above the bottom lies inside the 95-pixel banner. Any difference from
            ' MASK_special.jpg across x 20 to 219 shows the name was drawn.
            Dim y As Integer = fond.Height - 60
            Assert.True(Enumerable.Range(20, 200).Any(Function(x) fond.GetPixel(x, y) <> sans.GetPixel(x, y)))
        End Using
        ' Back to Default, so later tests start from the usual preset.
        Form3.DefaultToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
    End Sub

    <Fact>
    Public Sub Sons()
        ' Each click toggles its item, so the two clicks in Finally switch both sounds off again.
        Form3.ClockToolStripMenuItem.PerformClick()
        Form3.WallpaperToolStripMenuItem.PerformClick()
        Try
            Assert.True(Form3.ClockToolStripMenuItem.Checked)
            Assert.True(Form3.WallpaperToolStripMenuItem.Checked)
            Assert.True(JouerSon_Clock And JouerSon_Wallpaper)
            ' The wallpaper sound plays once the new wallpaper is handed on.
            Form3.ChangeWallpaperToolStripMenuItem.PerformClick()
            Programme.Attendre_fond_ecran()
        Finally
            Form3.ClockToolStripMenuItem.PerformClick()
            Form3.WallpaperToolStripMenuItem.PerformClick()
        End Try
        Assert.False(Form3.ClockToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub Langue_francaise_puis_anglaise()
        ' Options opens Form2 first, so its labels are relabelled too. Valider in Finally closes
        ' it.
        Form3.OptionsToolStripMenuItem.PerformClick()
        Form3.FrenchToolStripMenuItem.PerformClick()
        Try
            Assert.Equal("Fond d'écran suivant", Form3.ChangeWallpaperToolStripMenuItem.Text)
            Assert.True(Form3.FrenchToolStripMenuItem.Checked)
            Assert.Equal("ZapDropbox - Réglage du programme...", Form2.Text)
            Assert.Equal("Sous-répertoire inclus", Form2.chk_sub_directory.Text)
            Assert.Equal("Auteur", Lang_Message(1))
            ' The language choice is written to the local INI at once.
            Assert.Equal("fr", lireINI(Fich_Config_Local_INI, "Param", "Langue"))
        Finally
            Form3.EnglishToolStripMenuItem.PerformClick()
            Form2.btn_Valider.PerformClick()
        End Try
        Assert.Equal("Wallpaper next", Form3.ChangeWallpaperToolStripMenuItem.Text)
        Assert.Equal("en", lireINI(Fich_Config_Local_INI, "Param", "Langue"))

        ' Any language other than "fr" reads English.
        Langue = "de"
        ' Change_Langue reloads the text tables from Langue.
        Change_Langue()
        Assert.Equal("Author", Lang_Message(1))
        Langue = "en"
        ' Restores English for the tests that follow.
        Change_Langue()
    End Sub

    <Fact>
    Public Sub Aide_par_le_shell()
        ' A shell of this test's own, found first in the current folder, records what it opens.
        Dim shell As String = Nouveau_dossier()
        ' The script writes the arguments it receives to a file named ouvert in its own folder.
        File.WriteAllText(Path.Combine(shell, "cmd"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & shell & "/ouvert""" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(shell, "cmd")).WaitForExit()
        Dim dossier As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = shell
        Try
            Form3.AideToolStripMenuItem.PerformClick()
            Dim fin As Date = Now.AddSeconds(10)
            ' Polls for up to 10 seconds, since the script runs in a separate process.
            While Not File.Exists(Path.Combine(shell, "ouvert")) And Now < fin
                Threading.Thread.Sleep(50)
            End While
        Finally
            Environment.CurrentDirectory = dossier
        End Try
        ' The expected arguments are "/c start" followed by the help address, with the double
        ' space as the program passes it.
        Assert.Equal("/c start  http://www.help-site.example/blog/", File.ReadAllText(Path.Combine(shell, "ouvert")).Trim())
    End Sub

    <Fact>
    Public Sub A_propos()
        Form3.AProposToolStripMenuItem.PerformClick()
        Assert.True(About.Visible)
        Assert.Equal("ZapDropbox", About.lbl_Programme.Text)
        Assert.Equal("Version : 1.0.0.0", About.lbl_Version.Text)
        ' Mid starts at the position of ":", so the colon is kept. Lang_Message(1), a space, and
        ' ": name" give "Author : name".
        Assert.Equal("Author : Paul MARTIN", About.lbl_Auteur.Text)
        Assert.Equal(Lang_Message(4), About.lbl_Description.Text)
        ' Closes the form so the other tests find no About window left open.
        About.Close()
    End Sub
End Class
