''' <summary>
''' Options window that loads program-wide settings into its controls when it opens, and writes them
''' back and saves them when it closes. Several handlers also update the shared values as soon as a
''' control changes, so the running program sees edits before the window closes. On close the window
''' hides first, copies every control into the shared values, writes both INI files and My.Settings,
''' then has Form3 refresh its timing display. Form2_open and Form3's Options menu check are set
''' together on load and on close, so the menu always matches whether this window is open.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Form2_open = True
        Form3.OptionsToolStripMenuItem.Checked = Form2_open
        Afficher_Options()
        ' Passing False here and True on close lets Form3 tell opening apart from closing when it
        ' refreshes the time display.
        Form3.Actualiser_Affichage_Temps(False)

    End Sub
    ''' <summary>
    ''' Closing is not cancelled, so the next time the window opens it is a fresh load that reads
    ''' the shared values again.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        Form2_open = False
        Form3.OptionsToolStripMenuItem.Checked = Form2_open
        ' Saving happens after the window is hidden, so the screen does not show the form while
        ' the INI files and settings are written.
        Valider_Options()
        Form3.Actualiser_Affichage_Temps(True)
        SetProcessWorkingSetSize()
    End Sub

    ''' <summary>
    ''' Sets the texts first and the values after; setting Checked or SelectedIndex here raises the
    ''' change handlers below, which write the same value back to the shared variables.
    ''' </summary>
    Private Sub Afficher_Options()

        Me.Text = "ZapDropbox - " & Lang_Form3(1)

        ' GROUP BOX
        GroupBox1.Text = Lang_Form2(0)
        GroupBox2.Text = Lang_Form2(1)
        chkNonFormatPortrait.Text = Lang_Form2(5)

        GroupBox3.Text = Lang_Form2(8)
        chkAutoStart.Text = Lang_Form2(9)
        chkStartMin.Text = Lang_Form2(10)
        chkAleatoire.Text = Lang_Form2(11)
        chkAutoChangement.Text = Lang_Form2(12)
        chb_def_wallpaper.Text = Lang_Form2(25)
        chk_ChangeStart.Text = Lang_Form2(28)
        chkJouerSon.Text = Lang_Form2(14)
        chk_sub_directory.Text = Lang_Form2(16)

        ' Mise à jour des valeurs
        chkStartMin.Checked = StartMin

        chkAutoStart.Checked = AutoStart
        chkAutoChangement.Checked = AutoChangement

        ' Str puts a leading space before a positive number, for example 5 becomes " 5".
        ComboBox_Temps.Text = Str(TempsChange)
        chkAleatoire.Checked = AutoAleatoire
        chkJouerSon.Checked = JouerSon_Clock
        chk_ChangeStart.Checked = b_Change_Start

        cmb_ZapDropbox.SelectedIndex = ZapDropbox_MODE

        ' Chemin de stockage des images
        txtPath.Text = Repertoire_dropbox
        chk_sub_directory.Checked = b_Sub_Directory_images

        chk_show_notif.Checked = My.Settings.b_show_notif

        ' titre image
        chk_FileName.Text = Lang_Form2(26)
        chk_FileName.Checked = b_FileName
        ' The item list is rebuilt before SelectedIndex is set, so Choice_Title has to be between
        ' 0 and 5, because index 0 is the localized first entry and 1 to 5 are the modes.
        cmb_title.Items.Clear()
        cmb_title.Items.Add(Lang_Form2(29))
        cmb_title.Items.Add("Mode 1")
        cmb_title.Items.Add("Mode 2")
        cmb_title.Items.Add("Mode 3")
        cmb_title.Items.Add("Mode 4")
        cmb_title.Items.Add("Mode 5")
        cmb_title.SelectedIndex = Choice_Title
        cmb_title.Enabled = b_FileName
        ' The title button works only when file names are shown and a real mode is picked; for
        ' example b_FileName True with Choice_Title 3 enables it, and Choice_Title 0 disables it.
        If b_FileName = False Or Choice_Title = 0 Then
            btn_title.Enabled = False
        Else
            btn_title.Enabled = True
        End If

        ' effet autour image
        chk_around.Text = Lang_Form2(27)
        chk_around.Checked = b_Around
        cmb_Around.Enabled = b_Around
        cmb_Around.Items.Clear()
        cmb_Around.Items.Add(Lang_Form2(29))
        cmb_Around.Items.Add("Mode 1")
        cmb_Around.Items.Add("Mode 2")
        cmb_Around.Items.Add("Mode 3")
        cmb_Around.Items.Add("Mode 4")
        cmb_Around.Items.Add("Mode 5")
        cmb_Around.Items.Add("Mode 6")
        ' Seven items give valid indexes 0 to 6, so Choice_Around must be in that range.
        cmb_Around.SelectedIndex = Choice_Around

        ' resolution image :
        cmbResolutionMAX.Items.Clear()
        cmbResolutionMAX.Items.Add(Lang_Form2(7))
        cmbResolutionMAX.Items.Add(Lang_Form2(22))
        cmbResolutionMAX.Items.Add(Lang_Form2(20))
        cmbResolutionMAX.Items.Add("30%")
        cmbResolutionMAX.Items.Add("40%")
        cmbResolutionMAX.Items.Add("50%")
        cmbResolutionMAX.Items.Add("60%")
        cmbResolutionMAX.Items.Add("70%")
        cmbResolutionMAX.Items.Add("80%")
        cmbResolutionMAX.Items.Add("90%")
        cmbResolutionMAX.Items.Add("100%")
        'Affichage de la résolution maximum
        cmbResolutionMAX.SelectedIndex = ResolutionMAX

        ' Images au format portrait
        chkNonFormatPortrait.Checked = NonFormatPortrait

        chb_def_wallpaper.Checked = DisplayDefWallpaper

        ' Paramétrage TRACKBAR imagine magick
        TB_ImageMagick.Value = tr_imagemagick

        btn_Valider.Text = Lang_Form2(18)

    End Sub
    ''' <summary>
    ''' Reads every control back into the shared values, even those the change handlers already
    ''' updated, then writes the local INI, the ZapDropbox INI named by Fich_Config_Dropb_INI, and
    ''' My.Settings.
    ''' </summary>
    Private Sub Valider_Options()

        Me.Hide()
        ' The folder text box is read back here, so a path typed by hand takes effect only on
        ' close.
        Repertoire_dropbox = txtPath.Text

        My.Settings.b_show_notif = chk_show_notif.Checked

        ResolutionMAX = cmbResolutionMAX.SelectedIndex
        TempsChange = Me.ComboBox_Temps.Text
        AutoAleatoire = chkAleatoire.Checked

        NonFormatPortrait = chkNonFormatPortrait.Checked

        JouerSon_Clock = chkJouerSon.Checked
        b_Change_Start = chk_ChangeStart.Checked
        ZapDropbox_MODE = cmb_ZapDropbox.SelectedIndex

        AutoChangement = chkAutoChangement.Checked
        StartMin = chkStartMin.Checked
        AutoStart = chkAutoStart.Checked

        DisplayDefWallpaper = chb_def_wallpaper.Checked

        tr_imagemagick = TB_ImageMagick.Value

        ecrireINI_Local()
        ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)

        My.Settings.Save()

    End Sub

    Private Sub ComboBox_Temps_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Temps.SelectedIndexChanged

        ' The comparison is between strings, not numbers, so an empty text sorts before "0" and is
        ' replaced by "1".
        If ComboBox_Temps.Text <= "0" Or ComboBox_Temps.Text > "999" Then
            ComboBox_Temps.Text = "1"
        End If

        TempsChange = Me.ComboBox_Temps.Text

    End Sub

    ''' <summary>
    ''' CheckBox toggles its state before raising Click, so the value passed is the new state.
    ''' </summary>
    Private Sub chkAutoStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoStart.Click

        ' Lancer avec windows ?
        Form3.MAJ_Autostart_with_windows(chkAutoStart.CheckState)

    End Sub
    Private Sub cmbResolutionMAX_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolutionMAX.SelectedIndexChanged
        'Changement de la RésolutionMAX
        ResolutionMAX = cmbResolutionMAX.SelectedIndex

    End Sub

    Private Sub chkAleatoire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAleatoire.CheckedChanged
        AutoAleatoire = chkAleatoire.Checked
    End Sub

    ''' <summary>
    ''' Turning the clock sound off also clears JouerSon_Wallpaper; turning it back on does not
    ''' restore it.
    ''' </summary>
    Private Sub chkJouerSon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJouerSon.CheckedChanged
        JouerSon_Clock = chkJouerSon.Checked
        If JouerSon_Clock = False Then JouerSon_Wallpaper = False
    End Sub

    Private Sub btn_Valider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Valider.Click
        Me.Close()
    End Sub

    Private Sub chk_sub_directory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_sub_directory.CheckedChanged
        b_Sub_Directory_images = chk_sub_directory.Checked
    End Sub

    ''' <summary>
    ''' Click comes after CheckedChanged, so b_Sub_Directory_images already holds the new value when
    ''' the configuration is saved right away.
    ''' </summary>
    Private Sub chk_sub_directory_Click(sender As Object, e As EventArgs) Handles chk_sub_directory.Click
        ' sauvegarde le changement immédiat dans le fichier Local
        Sauvegarder_Configuration(Repertoire_dropbox, True)
    End Sub

    Private Sub chb_def_wallpaper_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_def_wallpaper.CheckedChanged
        DisplayDefWallpaper = chb_def_wallpaper.Checked
    End Sub

    Private Sub chk_FileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FileName.CheckedChanged
        b_FileName = chk_FileName.Checked
        cmb_title.Enabled = b_FileName
        If b_FileName = False Or Choice_Title = 0 Then
            btn_title.Enabled = False
        Else
            btn_title.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same enable rule as the load step and the file-name checkbox, so the button stays
    ''' consistent whichever control changes last.
    ''' </summary>
    Private Sub cmb_title_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_title.SelectedIndexChanged
        Choice_Title = cmb_title.SelectedIndex
        If b_FileName = False Or Choice_Title = 0 Then
            btn_title.Enabled = False
        Else
            btn_title.Enabled = True
        End If
    End Sub

    Private Sub chk_around_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_around.CheckedChanged
        b_Around = chk_around.Checked
        cmb_Around.Enabled = b_Around
    End Sub

    Private Sub cmb_Around_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Around.SelectedIndexChanged
        Choice_Around = cmb_Around.SelectedIndex
    End Sub

    ''' <summary>
    ''' Any exception, whether from building the file or from starting cmd, is shown in a message
    ''' box instead of being passed on.
    ''' </summary>
    Private Sub btn_title_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_title.Click

        Dim IniFileName As String
        Dim p As Process

        ' affiche le programme de réglage title
        Try

            ' The name is built by plain concatenation, for example Choice_Title 3 gives
            ' Repertoire_utilisateur & "title3.ini", so Repertoire_utilisateur must end with a
            ' path separator.
            If Choice_Title > 0 Then
                IniFileName = Repertoire_utilisateur & "title" & Choice_Title & ".ini"
            Else
                IniFileName = Repertoire_utilisateur & "title.ini"
            End If

            ' verification
            If Not IO.File.Exists(IniFileName) Then
                ' Param_title_ini is called for a missing file; if the file still does not exist
                ' afterwards, nothing is opened and list_font is not called.
                Param_title_ini(Choice_Title)
            End If

            If IO.File.Exists(IniFileName) Then

                ' The .ini is opened through its file association by cmd's start, as Mono's shell
                ' execute opens nothing. Close releases the handle without waiting, so list_font
                ' runs before any edit is made.
                p = New System.Diagnostics.Process()
                p.StartInfo.FileName = "cmd"
                ' The empty quoted argument is the window title for start; without it, start would
                ' take the quoted path as the title and open nothing.
                p.StartInfo.Arguments = "/c start """" """ & IniFileName & """"

                p.Start()
                p.Close()

                list_font()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Dia is used as a folder picker that starts at the current pictures folder, with the Desktop
    ''' as its root.
    ''' </summary>
    Sub Changer_repertoire_pictures()

        With Dia
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = Repertoire_dropbox
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtPath.Text = Dia.SelectedPath
                ' Paths of three characters or fewer, such as a drive root like "C:\", are
                ' refused: the message is shown and the previous folder is put back.
                If Len(txtPath.Text) > 3 Then
                    Repertoire_dropbox = txtPath.Text
                Else
                    MsgBox(Lang_Message(5), MsgBoxStyle.Exclamation)
                    txtPath.Text = Repertoire_dropbox
                End If
            End If
        End With

    End Sub

    Private Sub btnFolder_Pictures_Click(sender As Object, e As EventArgs) Handles btnFolder_Pictures.Click
        Changer_repertoire_pictures()
    End Sub
End Class
