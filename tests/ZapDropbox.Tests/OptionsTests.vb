<Collection("Programme")>
Public Class OptionsTests
    Public Sub New(ByVal p As Programme)
    End Sub

    <Fact>
    Public Sub Options_lues_changees_puis_ecrites()
        Form3.DefaultToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Form3.OptionsToolStripMenuItem.PerformClick()
        Assert.True(Form2.Visible)
        Assert.Equal(7, Form2.cmbResolutionMAX.SelectedIndex)
        Assert.Equal(Repertoire_dropbox, Form2.txtPath.Text)
        Assert.Equal(5, Form2.cmb_Around.SelectedIndex)

        ' Full size, no effect, no automatic change, 7 minutes typed in; Ok writes both INI files
        ' on close, and the tray's countdown takes the new settings.
        Form2.cmbResolutionMAX.SelectedIndex = 10
        Form2.chk_around.Checked = False
        Form2.chkAutoChangement.Checked = False
        Form2.ComboBox_Temps.Text = "7"
        Form2.btn_Valider.PerformClick()
        Assert.False(Form2_open)
        Assert.Equal(7, c_temps)
        Assert.Equal("ZapDropbox", Form3.ntInc.Text)
        AutoChangement = True
        Assert.Equal("10", lireINI(Fich_Config_Local_INI, "Param", "ResolutionMAX"))
        Assert.Equal("False", lireINI(Fich_Config_Dropb_INI, "Param", "Around"))
        Assert.Equal("7", lireINI(Fich_Config_Dropb_INI, "Param", "TempsChange"))
        Assert.Equal(Repertoire_dropbox, lireINI(Fich_Config_Local_INI, "Param", "Repertoire_dropbox"))

        ' The next wallpaper is the picture alone, at the screen's width or height.
        Form3.ChangeWallpaperToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Assert.Equal(Repertoire_utilisateur & "WallPaper.bmp", nm_imagemagick)
        Using i As Image = Image.FromFile(nm_imagemagick)
            Assert.True(i.Width = Screen.PrimaryScreen.Bounds.Width Or i.Height = Screen.PrimaryScreen.Bounds.Height)
        End Using
        Form3.DefaultToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
    End Sub

    <Fact>
    Public Sub Reglage_du_titre()
        Dim style As String = Repertoire_utilisateur & "title3.ini"
        File.Delete(style)
        File.Delete(Repertoire_utilisateur & "list_font.txt")
        Form3.OptionsToolStripMenuItem.PerformClick()
        Form2.chk_FileName.Checked = True
        Form2.cmb_title.SelectedIndex = 3
        Assert.True(Form2.btn_title.Enabled)
        Form2.btn_title.PerformClick()
        Form2.chk_FileName.Checked = False
        Form2.btn_Valider.PerformClick()

        ' The style's INI is made (and opened through the shell), and the fonts are listed.
        Assert.Equal("Arial", lireINI(style, "Font", "name"))
        Assert.Equal("22", lireINI(style, "Font", "size"))
        Assert.Contains("Font:", File.ReadAllText(Repertoire_utilisateur & "list_font.txt"))
    End Sub

    <Fact>
    Public Sub Styles_du_titre()
        ' Style 0 makes title.ini and draws with one of the styles 1 to 4.
        For Each f As String In Directory.GetFiles(Repertoire_utilisateur, "title*.ini")
            File.Delete(f)
        Next
        Param_title_ini(0)
        Assert.Equal("Sneakerhead-BTN-Shadow", lireINI(Repertoire_utilisateur & "title.ini", "Font", "name"))
        Assert.Equal(1, {1, 2, 3, 4}.Count(Function(t) File.Exists(Repertoire_utilisateur & "title" & t & ".ini")))

        ' A style file already there keeps its values; a missing key gets the fixed default.
        ecrireINI(Repertoire_utilisateur & "title5.ini", "Font", "size", "40")
        Param_title_ini(5)
        Assert.Equal("40", lireINI(Repertoire_utilisateur & "title5.ini", "Font", "size"))
        Assert.Equal("black", lireINI(Repertoire_utilisateur & "title5.ini", "Background", "color"))
    End Sub
End Class
