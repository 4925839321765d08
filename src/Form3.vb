' Runs as a hidden tray controller for a wallpaper changer that works from a Dropbox or Pictures
' folder. On load it resolves the working folders and file paths into shared variables. On first
' run it picks a language; otherwise it reads the INI settings. It then syncs the Windows Run
' registry entry. The tmTime handler counts down to the next change, launches queued ImageMagick
' steps one at a time while no convert, composite or mogrify process is running, and applies the
' wallpaper once the queue drains. Menu handlers set style fields, save them to the shared INI and
' call changement_wallpaper, which resets the queue while b_timer is False.
Imports System.Globalization

Public Class Form3


    ''' <summary>
    ''' Uses the culture installed with the OS, not the current user's, so a tag such as "fr-CA" is
    ''' returned; Form3_Load keeps only the part before the first "-".
    ''' </summary>
    Private Function GetOSLanguage() As String
        Return CultureInfo.InstalledUICulture.IetfLanguageTag
    End Function

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failing statement below is skipped and the next one runs, so a missing folder or
        ' unreadable INI never stops the load.
        On Error Resume Next

        ' The form stays invisible; the user works only through the tray icon ntInc and its menu.
        Me.Visible = False
        Repertoire_application = Good_DIR(System.IO.Path.GetDirectoryName(Application.ExecutablePath))
        Repertoire_utilisateur = Good_DIR(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
        Repertoire_dropbox = Good_DIR(My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\Dropbox\Photos")

        ' The first candidate is Documents\Dropbox\Photos; if it is absent, the Else branch tries
        ' two fallbacks in turn.
        If System.IO.Directory.Exists(Repertoire_dropbox) Then

        Else
            Dim Dir_dropB() As String

            Dir_dropB = Split(My.User.Name, "\")
            Dim Dir_Doc() As String = Split(My.Computer.FileSystem.SpecialDirectories.MyDocuments, Dir_dropB(1))
            Repertoire_dropbox = Good_DIR(Dir_Doc(0) + Dir_dropB(1) + "\Dropbox")
            If System.IO.Directory.Exists(Repertoire_dropbox) Then
            Else
                ' The last fallback is the Pictures folder, used when neither Dropbox location
                ' exists.
                Repertoire_dropbox = Good_DIR(My.Computer.FileSystem.SpecialDirectories.MyPictures)
            End If

        End If

        ' All working images sit in the per-user application data folder; the names are appended
        ' straight onto the folder path.
        Fond_filtre = Repertoire_utilisateur & "Fond-filtre.png"
        Fond_filtre_2 = Repertoire_utilisateur & "Fond-filtre_2.png"
        WallPaper = Repertoire_utilisateur & "Fond-resize.png"
        Photo_resize = Repertoire_utilisateur & "Photo-resize.jpg"
        Masque_def = Repertoire_utilisateur & "MASK_special.jpg"
        ' Sets DIR_ALLUSERDATA before any settings are read.
        DataFolder_DEF()

        Fich_Config_Local_INI = Repertoire_utilisateur & ".ZapDropbox.ini"

        ' Modes 1 and 2 share an INI inside the chosen Dropbox folder; any other mode uses the
        ' local INI for both roles.
        Select Case ZapDropbox_MODE
            Case 1
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case 2
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case Else
                Fich_Config_Dropb_INI = Fich_Config_Local_INI
        End Select

        Fich_Config = Repertoire_utilisateur + "Pictures.xml"
        Fich_Config_XML = Repertoire_utilisateur + "Pictures-Random.xml"

        ' A missing local INI marks a first run: the language is chosen from the OS and
        ' INITIALISATION_ZAPWALLPAPER writes the settings.
        If Not System.IO.File.Exists(Fich_Config_Local_INI) Then
            Dim LFR() As String = Split(GetOSLanguage, "-")
            ' Only "fr" selects French; every other language falls back to English.
            Select Case LFR(0)
                Case "fr"
                    Langue = "fr"
                Case Else
                    Langue = "en"
            End Select
            Change_Langue()
            INITIALISATION_ZAPWALLPAPER()
        Else
            ' Local settings are read before the shared INI whose path was chosen above.
            lectureINI_Local()
            lectureINI_ZapDropbox(Fich_Config_Dropb_INI)
            ' The timer stays off while settings and menus are loaded and is re-enabled at the end
            ' of this branch.
            Actualiser_Affichage_Temps(False)
            If System.IO.Directory.Exists(Repertoire_dropbox) Then
                ' Runs only when the resolved picture folder still exists.
                Sauvegarder_Configuration(Repertoire_dropbox, False)
            End If

            Afficher_Options()

            ' When StartMin is False, the options window opens. Otherwise a new wallpaper is built
            ' at once, but only when b_Change_Start is set, and b_speedchange makes the first
            ' processing check run on the next tick.
            If StartMin = False Then
                Form2.Show()
            Else
                If b_Change_Start = True Then
                    b_speedchange = True
                    changement_wallpaper()
                End If
            End If

            Actualiser_Affichage_Temps(True)
            list_font()
        End If

        ' The Run entry is rewritten or removed on every load, so it always mirrors AutoStart.
        If AutoStart = True Then
            MAJ_Autostart_with_windows(1)
        Else
            MAJ_Autostart_with_windows(0)
        End If


    End Sub

    Public Sub Afficher_Info_bulle(ByVal titre As String, ByVal message As String)

        ' In VB, comparing a String with Nothing is also True for "", so an empty title or message
        ' shows no balloon.
        If Not titre = Nothing And Not message = Nothing Then
            ntInc.BalloonTipTitle = titre
            ntInc.BalloonTipText = message
            ntInc.ShowBalloonTip(5000)
        End If
    End Sub

    Private Sub DataFolder_DEF()
        Try
            ' The version string is used as a separator: Valeur(0) is the AllUsersApplicationData
            ' path up to the version folder.
            Dim Valeur_Version As String = My.Application.Info.Version.ToString()
            Dim Valeur() As String = Split(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData, Valeur_Version)
            DIR_ALLUSERDATA = Good_DIR(Valeur(0))

            ' The version-specific folder is passed to Effacer_repertorie, and the version-less
            ' parent to Creation_repertoire. Any exception is swallowed, so DIR_ALLUSERDATA can
            ' stay unset.
            Effacer_repertorie(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData)

            Creation_repertoire(DIR_ALLUSERDATA)

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Runs the first-run setup with the timer off. It writes the local INI, reads the shared INI
    ''' if one exists or writes it if not, shows the menus and balloon, and records Ballon_Tip as 0.
    ''' It then builds the first wallpaper and starts the timer.
    ''' </summary>
    Public Sub INITIALISATION_ZAPWALLPAPER()

        Actualiser_Affichage_Temps(False)

        ecrireINI_Local()

        If System.IO.File.Exists(Fich_Config_Dropb_INI) Then
            lectureINI_ZapDropbox(Fich_Config_Dropb_INI)
        Else
            ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
        End If

        Afficher_Options()
        Afficher_Info_bulle("ZapDropBox - " & My.Application.Info.Version.ToString(), Lang_Form2(17))
        ecrireINI(Fich_Config_Local_INI, "Param", "Ballon_Tip", Str(0))
        changement_wallpaper()
        Actualiser_Affichage_Temps(True)
    End Sub

    Public Sub MAJ_Autostart_with_windows(ByVal val As Integer)
        Try
            Dim rkApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                                                 ("Software\Microsoft\Windows\CurrentVersion\Run", True)

            ' With val 1, the executable path is stored under ProductName in the current user's
            ' Run key; any other value deletes it. DeleteValue with False does not throw when the
            ' value is absent.
            If val = 1 Then
                rkApp.SetValue(Application.ProductName, Application.ExecutablePath)
            Else
                rkApp.DeleteValue(Application.ProductName, False)
            End If
            rkApp.Close()


        Catch ex As Exception

        End Try


    End Sub

    Private Sub Afficher_Options()
        ' These fixed indexes into Lang_Form2 and Lang_Form3 must stay in step with those tables.
        OptionsToolStripMenuItem.Text = Lang_Form3(1) ' Option -> Configuration
        FullScreenToolStripMenuItem.Text = Lang_Form2(22)
        SpécialToolStripMenuItem.Text = Lang_Form2(26)
        DefaultToolStripMenuItem.Text = Lang_Form2(30)
        PlayingSoundToolStripMenuItem.Text = Lang_Form3(6)
        ClockToolStripMenuItem.Text = Lang_Form3(10)
        WallpaperToolStripMenuItem.Text = Lang_Form3(11)
        WallpaperPreviousToolStripMenuItem.Text = Lang_Form3(7)
        ChangeWallpaperToolStripMenuItem.Text = Lang_Form3(8)
        LanguageToolStripMenuItem.Text = Lang_Form3(2)
        EnglishToolStripMenuItem.Checked = False
        FrenchToolStripMenuItem.Checked = False
        ' Any Langue other than "en" or "fr" checks English, matching the fallback in Form3_Load.
        Select Case Langue
            Case "en"
                EnglishToolStripMenuItem.Checked = True
            Case "fr"
                FrenchToolStripMenuItem.Checked = True
            Case Else
                EnglishToolStripMenuItem.Checked = True
        End Select
        AProposToolStripMenuItem.Text = Lang_Form3(4)
        AideToolStripMenuItem.Text = Lang_Form3(12)
        QuitterToolStripMenuItem2.Text = Lang_Form3(5)
    End Sub

    Private Sub Quitter()

        On Error Resume Next

        ' The stop flag and the disabled timer come first, so no new ImageMagick step starts while
        ' the running ones are awaited.
        ARRET_ZAPWALLPAPER = True
        tmTime.Enabled = False

        Attendre_fin_processus("convert")
        Attendre_fin_processus("composite")
        Attendre_fin_processus("mogrify")

        xFile_image.CloseFile()
        ' The current random index t_rnd_index is stored in Pictures-Random.xml.
        xFile_index.SetElementValue("xml/IMG", "Index", Str(t_rnd_index), 0)
        xFile_index.SaveFile(Fich_Config_XML)
        xFile_index.CloseFile()

        If DisplayDefWallpaper = True Then
            ' A default wallpaper is restored only for the three listed 32-bit Windows versions;
            ' on any other OS the current one stays.
            Select Case OsName.GetOSName()
                Case OsName.OperatingSystem.Windows7_32_bit
                    SetWallpaper_DEF(Repertoire_application & "win7.jpg")
                Case OsName.OperatingSystem.WindowsVista_32_bit
                    SetWallpaper_DEF(Repertoire_application & "vista.jpg")
                Case OsName.OperatingSystem.WindowsXP_32_bit
                    SetWallpaper_DEF(Repertoire_application & "xp.jpg")
            End Select
        End If

        My.Settings.Save()
        ' The icon is hidden before End, which ends the process at once without further form
        ' events.
        ntInc.Visible = False
        End

    End Sub

    Private Sub Form3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Quitter()
    End Sub

    Private Sub tmTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmTime.Tick

        ' Static locals keep their values between ticks.
        Static nb_min As String
        Static fin As Boolean = False
        Static count2 As Integer
        Static count As Integer
        Static b_son As Boolean

        ' b_son latches so each quarter-hour sound plays once, although the timer ticks many times
        ' in that minute. Any other minute clears it. If the WAV file is missing, b_son stays
        ' False and the check repeats each tick.
        If JouerSon_Clock = True Then
            nb_min = Minute(DateTime.Now()).ToString("00")
            Select Case nb_min
                Case Is = "00"
                    If b_son = False Then
                        If System.IO.File.Exists(Repertoire_application + "COUCOU.WAV") Then
                            My.Computer.Audio.Play(Repertoire_application + "COUCOU.WAV")
                            b_son = True
                        End If
                    End If
                Case Is = "15"
                    If b_son = False Then
                        If System.IO.File.Exists(Repertoire_application + "DONG.WAV") Then
                            My.Computer.Audio.Play(Repertoire_application + "DONG.WAV")
                            b_son = True
                        End If
                    End If
                Case Is = "30"
                    If b_son = False Then
                        If System.IO.File.Exists(Repertoire_application + "DONG.WAV") Then
                            My.Computer.Audio.Play(Repertoire_application + "DONG.WAV")
                            b_son = True
                        End If
                    End If
                Case Is = "45"
                    If b_son = False Then
                        If System.IO.File.Exists(Repertoire_application + "DONG.WAV") Then
                            My.Computer.Audio.Play(Repertoire_application + "DONG.WAV")
                            b_son = True
                        End If
                    End If
                Case Else
                    b_son = False

            End Select
        End If

        ' b_timer is False while changement_wallpaper rebuilds the queue, so the tick does no work
        ' then.
        If b_timer = True Then

            ' The countdown advances only while no steps are queued; every 60 ticks c_temps drops
            ' by one.
            If nb_imagemagick = 0 Then
                count2 = count2 + 1
                If count2 > 59 Then
                    count2 = 0
                    c_temps = c_temps - 1
                    ntInc.Text = "ZapDropbox - " & Lang_Message(3) & " ~" & (c_temps) & " min"
                    ' Mode 1 never changes the wallpaper on its own; the tooltip shows "Mode
                    ' Client" instead.
                    If (Not ZapDropbox_MODE = 1) Then
                        If AutoChangement = True And Form2_open = False Then
                            If c_temps <= 0 Then
                                changement_wallpaper()
                                ' Setting count to tr_imagemagick makes the increment below pass
                                ' the threshold, so the processing check runs in this same tick.
                                count = tr_imagemagick
                            End If
                        End If
                    Else
                        ntInc.Text = "ZapDropbox - Mode Client"
                    End If
                End If
            End If
            count = count + 1
            ' Without b_speedchange the check runs every tr_imagemagick+1 ticks; e.g. with 5,
            ' count goes 1 to 6 and resets at 6.
            If count > tr_imagemagick Or b_speedchange = True Then
                count = 0
                ' The next step is launched only when no convert, composite or mogrify process is
                ' running and steps remain. fin records that at least one step ran.
                If nb_processus("convert") = 0 And nb_processus("composite") = 0 And nb_processus("mogrify") = 0 And nb_imagemagick > 0 Then
                    fin = True
                    ntInc.Icon = My.Resources.ZapDropbox_2
                    exec_ImageMagick()
                    ntInc.Icon = My.Resources.ZapDropbox
                    ' Progress is done/total; e.g. 4 queued with 1 left shows "(3/4)".
                    ntInc.Text = "ZapDropbox - " & Lang_Message(8) & " (" & (nb_imagemagick_tot - nb_imagemagick) & "/" & (nb_imagemagick_tot) & ") ..." ' Transformation
                End If

                ' Once the queue is empty after a run, the wallpaper is applied, the chime plays
                ' if enabled and the speed flag is cleared.
                If nb_imagemagick = 0 And fin = True Then
                    If JouerSon_Wallpaper = True And System.IO.File.Exists(Repertoire_application & "CARILLON.WAV") Then My.Computer.Audio.Play(Repertoire_application & "CARILLON.WAV")

                    SetWallpaper_Afficher()
                    count2 = 0
                    fin = False
                    b_speedchange = False
                    ntInc.Text = "ZapDropbox - " & Lang_Message(3) & " ~" & (c_temps) & " min"

                End If
            End If
        End If
    End Sub

    Private Sub ntInc_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ntInc.MouseDoubleClick
        ' Left double-click with no images calls Sauvegarder_Configuration on the picture folder.
        ' With images, it sets ZapDropbox_AUTO, saves the shared INI and starts a fast change.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ntInc.Icon = My.Resources.ZapDropbox_2
            t_change = 0
            If nb_images = 0 Then
                Sauvegarder_Configuration(Repertoire_dropbox, True)
                ntInc.Icon = My.Resources.ZapDropbox
            Else
                ZapDropbox_AUTO = True
                b_speedchange = True
                ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
                changement_wallpaper()
            End If
            t_change = 0
        End If
    End Sub

    Public Sub changement_wallpaper()
        ' The tick handler is blocked first, and running processes are killed so stale steps
        ' cannot overwrite the new run.
        b_timer = False
        Tuer_processus("convert")
        Tuer_processus("composite")
        Tuer_processus("mogrify")
        nb_imagemagick = 0
        ReDim tb_imagemagick(nb_imagemagick)
        ZapWallPaper()
        ' ZapWallPaper starts with an empty queue; the count it leaves becomes the total shown in
        ' the progress text.
        nb_imagemagick_tot = nb_imagemagick
        b_timer = True
    End Sub

    ''' <summary>
    ''' b_tmTime enables or disables tmTime. The countdown is also reset to TempsChange.
    ''' </summary>
    Public Sub Actualiser_Affichage_Temps(ByVal b_tmTime As Boolean)
        ' The tooltip shows the countdown only when auto-change is on and Form2 is closed.
        tmTime.Enabled = b_tmTime
        c_temps = TempsChange
        ntInc.Icon = My.Resources.ZapDropbox
        If Form2_open = False Then
            If AutoChangement = True Then
                ntInc.Text = "ZapDropbox - " & Lang_Message(3) & " ~" & (c_temps) & " min"
            Else
                ntInc.Text = "ZapDropbox"
            End If
        Else
            ntInc.Text = "ZapDropbox"
        End If
        ClockToolStripMenuItem.Checked = JouerSon_Clock
        WallpaperToolStripMenuItem.Checked = JouerSon_Wallpaper

        SetProcessWorkingSetSize()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ' Form2_open decides whether this click closes or opens Form2.
        If Form2_open = True Then
            Form2.Close()
        Else
            Form2.Show()
        End If

    End Sub

    Private Sub AProposToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AProposToolStripMenuItem.Click
        About.Show()

    End Sub

    Private Sub INIT_Langue()
        ' Form2 is closed before Change_Langue and reopened afterwards, so its texts are rebuilt
        ' in the new language; About is closed and not reopened.
        Dim b_form2 As Boolean = Form2_open
        If Form2_open = True Then
            Form2.Close()
        End If
        About.Close()
        Change_Langue()
        Afficher_Options()
        If b_form2 = True Then
            Form2.Show()
        End If
        ntInc.Text = "ZapDropbox - " & Lang_Message(3) & " ~" & (c_temps) & " min"

    End Sub

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        Langue = "en"
        INIT_Langue()

    End Sub

    Private Sub FrenchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrenchToolStripMenuItem.Click
        Langue = "fr"
        INIT_Langue()
    End Sub

    Private Sub QuitterToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitterToolStripMenuItem2.Click
        Quitter()
    End Sub

    Private Sub ClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClockToolStripMenuItem.Click
        ' The setting is only toggled in memory; nothing is written to an INI here.
        If JouerSon_Clock = True Then
            JouerSon_Clock = False
        Else
            JouerSon_Clock = True
        End If
        ClockToolStripMenuItem.Checked = JouerSon_Clock
    End Sub

    Private Sub WallpaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WallpaperToolStripMenuItem.Click
        If JouerSon_Wallpaper = True Then
            JouerSon_Wallpaper = False
        Else
            JouerSon_Wallpaper = True
        End If
        WallpaperToolStripMenuItem.Checked = JouerSon_Wallpaper

    End Sub

    Private Sub ChangeWallpaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeWallpaperToolStripMenuItem.Click
        ' b_speedchange lets the result apply without waiting tr_imagemagick ticks.
        b_speedchange = True
        changement_wallpaper()
    End Sub

    Private Sub WallpaperPreviousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WallpaperPreviousToolStripMenuItem.Click
        b_speedchange = True
        Previous()
    End Sub

    Private Sub AideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AideToolStripMenuItem.Click
        Try
            Dim Montre As New Process
            Montre.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' Through cmd's start, as Mono's shell execute opens nothing.
            Montre.StartInfo.FileName = "cmd"
            ' The empty "" is the window title for start, so the quoted address is not taken as
            ' the title. Any exception is swallowed.
            Montre.StartInfo.Arguments = "/c start """" ""http://www.help-site.example/blog/"""
            Montre.Start()
            Montre.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FullScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullScreenToolStripMenuItem.Click
        ' Each preset sets its style fields, saves them to the shared INI and then rebuilds. This
        ' one leaves Choice_Title and Choice_Around unchanged.
        ResolutionMAX = 1
        b_FileName = False
        b_Around = False
        b_speedchange = True
        ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
        changement_wallpaper()

    End Sub

    Private Sub DefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultToolStripMenuItem.Click
        ResolutionMAX = 7
        b_FileName = False
        Choice_Title = 0
        b_Around = True
        Choice_Around = 5
        b_speedchange = True
        ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
        changement_wallpaper()

    End Sub

    Private Sub SpécialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpécialToolStripMenuItem.Click
        ' Differs from the Default preset in b_FileName, Choice_Title and Choice_Around.
        ResolutionMAX = 7
        b_FileName = True
        Choice_Title = 1
        b_Around = True
        Choice_Around = 1
        b_speedchange = True
        ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
        changement_wallpaper()
    End Sub


    Private Sub CartoonToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CartoonToolStripMenuItem.Click
        ' Same as the Default preset except Choice_Around.
        ResolutionMAX = 7
        b_FileName = False
        Choice_Title = 0
        b_Around = True
        Choice_Around = 6
        b_speedchange = True
        ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
        changement_wallpaper()
    End Sub


    Private Sub tmFich_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFich.Tick
        Try
            ' Only modes above 0 watch the shared INI.
            If ZapDropbox_MODE > 0 Then
                If System.IO.File.Exists(Fich_Config_Dropb_INI) Then
                    ' The modification time is stored as text to the second. Only equality with
                    ' the previous value matters, so the culture-dependent date format is
                    ' harmless.
                    Attribut_FichDropb = FileDateTime(Fich_Config_Dropb_INI).Date & "/" & FileDateTime(Fich_Config_Dropb_INI).Hour & "/" & FileDateTime(Fich_Config_Dropb_INI).Minute & "/" & FileDateTime(Fich_Config_Dropb_INI).Second
                    ' The first sighting just sets the baseline, so starting up does not trigger a
                    ' change.
                    If Attribut_FichDropb_old = Nothing Then Attribut_FichDropb_old = Attribut_FichDropb
                    If Not Attribut_FichDropb_old = Attribut_FichDropb Then
                        changement_wallpaper()
                    End If
                    Attribut_FichDropb_old = Attribut_FichDropb

                Else
                    ' A missing shared INI is rewritten from current settings, except in mode 1,
                    ' which never writes it.
                    If Not ZapDropbox_MODE = 1 Then ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
