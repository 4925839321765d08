' Picks, prepares and applies desktop wallpapers from a catalogued picture folder, and holds the
' shared settings and interface strings the rest of the program reads. Sauvegarder_Configuration
' scans the folder, writes a path catalog to Fich_Config and a random-order permutation to
' Fich_Config_XML, and then has Charger_Configuration load both into xFile_image and xFile_index.
' ZapWallPaper, Rand and Previous choose the next picture index, either in sequence or through the
' permutation, and share that index through the INI file Fich_Config_Dropb_INI. SetWallpaper then
' scales the picture, can add an effect and a title, and applies the result through the registry
' and SystemParametersInfo. Nearly all state lives in public module fields, so a catalog must be
' loaded before any pick, and a pick must come before the picture is applied.
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic

''' <summary>
''' The fields below are the shared state that the routines in this module read and write directly;
''' being Public, any other code of the program can change them as well.
''' </summary>
Module Module1
    'Chemin repertoire Alluserdata
    Public DIR_ALLUSERDATA As String
    ''' <summary>
    ''' Selects how Rand shares the picture index through Fich_Config_Dropb_INI: 1 only reads the
    ''' index, 2 advances it and writes it back, and any other value advances it and writes it too.
    ''' </summary>
    Public ZapDropbox_MODE As Integer = 0
    ''' <summary>
    ''' One-shot override: when True, the next Rand call treats the mode as 0 and then clears the
    ''' flag. A client whose ZapDropbox_MODE is 1 therefore advances its own index once without
    ''' writing it to the shared INI.
    ''' </summary>
    Public ZapDropbox_AUTO As Boolean = False
    Public b_Diaporama As Boolean = False
    Public DisplayDefWallpaper As Boolean = True
    Public b_Change_Start As Boolean = True
    Public Form2_open As Boolean = False

    ''' <summary>
    ''' xFile_image holds the path catalog: xml/Chemin with entries Img1..ImgN and an nb attribute.
    ''' xFile_index holds the random permutation (xml/RND entries TAB00001 onward) and the saved
    ''' position under xml/IMG/Index.
    ''' </summary>
    Public xFile_image As New XMLFile
    Public xFile_index As New XMLFile
    Public b_Sub_Directory_images As Boolean = True
    ''' <summary>
    ''' Scaling rule for Resize_Picture. 0 fits the screen width or height. 1 makes landscape
    ''' pictures cover the screen. 2 stretches landscape pictures to the exact screen size. Any
    ''' other value sizes the picture to that many tenths of the screen, so the default 7 gives 70
    ''' percent.
    ''' </summary>
    Public ResolutionMAX As Integer = 7
    Public TempsChange As Integer = 5
    Public AutoAleatoire As Boolean = True
    Public NonFormatPortrait As Boolean = False
    Public JouerSon_Clock As Boolean = False
    Public JouerSon_Wallpaper As Boolean = False
    Public AutoChangement As Boolean = True
    Public Langue As String = "fr"
    Public StartMin As Boolean = True
    Public AutoStart As Boolean = True
    ''' <summary>
    ''' 1-based position of the current picture among the Img entries of xFile_image; Previous and
    ''' Rand move it and wrap it within 1..nb_images.
    ''' </summary>
    Public s_image_index As Integer = 0

    ''' <summary>
    ''' Win32 entry points: the first receives the wallpaper paths in this module, and the second is
    ''' wrapped by the parameterless SetProcessWorkingSetSize below. Declare Auto picks the ANSI or
    ''' Unicode form that matches the String marshalling.
    ''' </summary>
    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean

    Public Nb_Langues As Integer
    ''' <summary>
    ''' Choix_traduction fills this array from index 1, so slot 0 stays empty.
    ''' </summary>
    Public Langues() As String
    ''' <summary>
    ''' Def_Langue and Change_Langue fill indices 0..8, 0..30, 0..12 and 0..8, matching these
    ''' declared upper bounds; every index is a fixed slot for one piece of text.
    ''' </summary>
    Public Lang_Form1(8) As String
    Public Lang_Form2(30) As String
    Public Lang_Form3(12) As String
    Public Lang_Message(8) As String

    Public VERSION_INI As String
    Public Repertoire_application As String
    Public Repertoire_utilisateur As String
    Public Repertoire_dropbox As String

    Public Fich_Config As String
    Public Fich_Config_Local_INI As String
    Public Fich_Config_Dropb_INI As String
    Public Fich_Config_XML As String
    ''' <summary>
    ''' nb_images is the picture count of the loaded catalog, read back from the nb attribute;
    ''' nb_images_new is the count from the latest folder scan, which nb_images_change compares
    ''' against it.
    ''' </summary>
    Public nb_images As Integer
    Public nb_images_new As Integer


    Public s_image As String
    ''' <summary>
    ''' Timestamp text of the shared INI file, built from its last write time right after Rand reads
    ''' or writes the file; the _old copy is set to the same value at that moment.
    ''' </summary>
    Public Attribut_FichDropb As String
    Public Attribut_FichDropb_old As String

    ''' <summary>
    ''' One queued external command: the program path in prog and its command line in arguments, run
    ''' by exec_ImageMagick.
    ''' </summary>
    Public Structure commande
        Dim prog As String
        Dim arguments As String
    End Structure


    Public c_temps As Integer
    Public t_change As Integer
    Public b_change As Boolean

    Public nb_echec As Integer

    Public NomFichier_en_fond_ecran As String

    ''' <summary>
    ''' fichier holds the scanned picture paths from index 1, leaving slot 0 unused. t_rnd is a
    ''' random permutation of 1..t_max, and t_rnd_index is the current position in it.
    ''' </summary>
    Public fichier() As String
    Public t_rnd() As Integer
    Public t_rnd_index As Integer
    Public t_max As Integer
    Public t_max_old As Integer

    Public b_speedchange As Boolean = False
    ''' <summary>
    ''' Previous clears this while it changes the picture and sets it again afterwards.
    ''' </summary>
    Public b_timer As Boolean = True

    Public bb_imagemagick As Boolean = True
    Public tr_imagemagick As Integer = 1
    ''' <summary>
    ''' 1-based queue of commands holding nb_imagemagick entries; exec_ImageMagick runs and removes
    ''' the head. nm_imagemagick is the last file SetWallpaper prepared, which SetWallpaper_Afficher
    ''' applies.
    ''' </summary>
    Public tb_imagemagick() As commande
    Public nb_imagemagick As Integer
    Public nb_imagemagick_tot As Integer
    Public nm_imagemagick As String

    Public ARRET_ZAPWALLPAPER As Boolean = False

    ''' <summary>
    ''' Accepts a path as a picture when it contains neither ".cache" nor Nom_Fich_filtre, both
    ''' matched case-insensitively anywhere in the path, folders included, and its lowercased
    ''' extension is one of the ten listed. For example, "D:\Pics\Sea.JPG" gives ".jpg" and returns
    ''' True, while "D:\Pics\.cache\Sea.jpg" returns False before the extension is looked at.
    ''' </summary>
    Public Function Extention_OK(ByVal ipath As String) As Boolean
        If InStr(1, ipath, ".cache", vbTextCompare) <> 0 Then Return False
        If InStr(1, ipath, Nom_Fich_filtre, vbTextCompare) = 0 Then
            Dim Extention As String = Path.GetExtension(ipath)
            Extention = LCase(Extention)
            Select Case Extention
                Case ".bmp"
                    Return True
                Case ".gif"
                    Return True
                Case ".jpe"
                    Return True
                Case ".jpg"
                    Return True
                Case ".jpeg"
                    Return True
                Case ".jfif"
                    Return True
                Case ".tif"
                    Return True
                Case ".tiff"
                    Return True
                Case ".png"
                    Return True
                Case ".tga"
                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Registers two display languages at indices 1 and 2. ReDim Preserve sets the upper bound to
    ''' Nb_Langues, so index 0 exists but stays empty.
    ''' </summary>
    Public Sub Choix_traduction()
        Try
            Nb_Langues = 2
            ReDim Preserve Langues(Nb_Langues)
            Langues(1) = "English"
            Langues(2) = "French"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the four string tables with English text. Each index is a fixed slot, so a new string
    ''' needs a matching index here and in the French branch of Change_Langue.
    ''' </summary>
    Public Sub Def_Langue()
        Try
            Lang_Form1(0) = "Locate on disk"
            Lang_Form1(1) = "Zap !"
            Lang_Form1(2) = "Options"
            Lang_Form1(3) = "Pictures"
            Lang_Form1(4) = "The image folder does not exist !"
            Lang_Form1(5) = "The image folder is empty !"
            Lang_Form1(6) = "Slideshow"
            Lang_Form1(7) = "Display as wallpaper"
            Lang_Form1(8) = "Delay"

            Lang_Form2(0) = "Pictures directory"
            Lang_Form2(1) = "Display"
            Lang_Form2(2) = "For a larger picture that the desktop"
            Lang_Form2(3) = "For an image smaller than the desktop"
            Lang_Form2(4) = "For a smaller or equal"
            Lang_Form2(5) = "Do not display images in portrait format"
            Lang_Form2(6) = "Resize the picture"
            Lang_Form2(7) = "Optimized"
            Lang_Form2(8) = "General"
            Lang_Form2(9) = "Automatic start"
            Lang_Form2(10) = "Minimized"
            Lang_Form2(11) = "Random change"
            Lang_Form2(12) = "Automatic change all"
            Lang_Form2(13) = "Minutes"
            Lang_Form2(14) = "Playing Sound"
            Lang_Form2(15) = "Options"
            Lang_Form2(16) = "Subdirectory included"
            Lang_Form2(17) = "Double-click for the next picture and Right-click to control the software."
            Lang_Form2(18) = "Ok"
            Lang_Form2(19) = "Center"
            Lang_Form2(20) = "Stretch"
            Lang_Form2(21) = "Mosaic"
            Lang_Form2(22) = "Full screen"
            Lang_Form2(23) = "Update liste of pictures in DropBox"
            Lang_Form2(24) = "Invalid Directory !"
            Lang_Form2(25) = "Default wallpaper at close"
            Lang_Form2(26) = "File name picture"
            Lang_Form2(27) = "Effect on picture"
            Lang_Form2(28) = "Change at start"
            Lang_Form2(29) = "Random"
            Lang_Form2(30) = "Défault"

            Lang_Form3(0) = "Choose a wallpaper"
            Lang_Form3(1) = "Adjustment Program..."
            Lang_Form3(2) = "Language"
            Lang_Form3(3) = "Automatic Change"
            Lang_Form3(4) = "About..."
            Lang_Form3(5) = "Quit"
            Lang_Form3(6) = "Playing sounds"
            Lang_Form3(7) = "Wallpaper previous"
            Lang_Form3(8) = "Wallpaper next"
            Lang_Form3(9) = "Reload database"
            Lang_Form3(10) = "Clock"
            Lang_Form3(11) = "Wallpaper"
            Lang_Form3(12) = "Help"

            Lang_Message(0) = "Loading pictures in progress ..."
            Lang_Message(1) = "Author"
            Lang_Message(2) = "Version"
            Lang_Message(3) = "Change in"
            Lang_Message(4) = "Change your wallpaper regularly without having to worry with ZapDropbox by ZapWallPaper. Indeed, ZapDropBox will allow you to scroll through your photos or pictures on your screen."
            Lang_Message(5) = "Error"
            Lang_Message(6) = "WARNING, you are in client mode !"
            Lang_Message(7) = "Do you want these settings for all ?"
            Lang_Message(8) = "Current change"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the French table for "fr", and the English one through Def_Langue for "en" or any
    ''' other code, then records the code in the local INI under Param/Langue.
    ''' </summary>
    Public Sub Change_Langue()
        Try
            Select Case Langue
                Case "fr"
                    Lang_Form1(0) = "Localiser sur le disque"
                    Lang_Form1(1) = "Zap !"
                    Lang_Form1(2) = "Options"
                    Lang_Form1(3) = "Images"
                    Lang_Form1(4) = "Le dossier d'images n'existe pas !"
                    Lang_Form1(5) = "Le dossier d'images est vide !"
                    Lang_Form1(6) = "Diaporama"
                    Lang_Form1(7) = "Afficher fond d'écran"
                    Lang_Form1(8) = "Temps"

                    Lang_Form2(0) = "Répertoire Images"
                    Lang_Form2(1) = "Affichage"
                    Lang_Form2(2) = "Image plus grande que le bureau"
                    Lang_Form2(3) = "Image plus petite que le bureau"
                    Lang_Form2(4) = "Image plus petite ou égal"
                    Lang_Form2(5) = "Ne pas afficher les images au format portrait"
                    Lang_Form2(6) = "Redimensionner l'image"
                    Lang_Form2(7) = "Optimiser"
                    Lang_Form2(8) = "Général"
                    Lang_Form2(9) = "Démarrage automatique"
                    Lang_Form2(10) = "Minimisé"
                    Lang_Form2(11) = "Changement aléatoire"
                    Lang_Form2(12) = "Changement automatique toutes les"
                    Lang_Form2(13) = "Minutes"
                    Lang_Form2(14) = "Jouer les sons"
                    Lang_Form2(15) = "Options"
                    Lang_Form2(16) = "Sous-répertoire inclus"
                    Lang_Form2(17) = "Double-cliquer pour changer le fond d'écran et clique-droit pour contrôler le logiciel."
                    Lang_Form2(18) = "Valider"
                    Lang_Form2(19) = "Centrer"
                    Lang_Form2(20) = "Etirer"
                    Lang_Form2(21) = "Mosaique"
                    Lang_Form2(22) = "Plein écran"
                    Lang_Form2(23) = "Mise à jour des images dans votre Dropbox"
                    Lang_Form2(24) = "Répertoire invalide !"
                    Lang_Form2(25) = "Wallpaper par défaut à la fermeture"
                    Lang_Form2(26) = "Titre de l'image"
                    Lang_Form2(27) = "Effet sur l'image"
                    Lang_Form2(28) = "Changement au démarrage"
                    Lang_Form2(29) = "Aléatoire"
                    Lang_Form2(30) = "Défaut"

                    Lang_Form3(0) = "Choisir un fond d'écran"
                    Lang_Form3(1) = "Réglage du programme..."
                    Lang_Form3(2) = "Langue"
                    Lang_Form3(3) = "Changement automatique"
                    Lang_Form3(4) = "A propos..."
                    Lang_Form3(5) = "Quitter"
                    Lang_Form3(6) = "Jouer les sons"
                    Lang_Form3(7) = "Fond d'écran précédent"
                    Lang_Form3(8) = "Fond d'écran suivant"
                    Lang_Form3(9) = "Recharger la base de donnée"
                    Lang_Form3(10) = "Horloge"
                    Lang_Form3(11) = "Fond d'écran"
                    Lang_Form3(12) = "Aide"

                    Lang_Message(0) = "Chargement des images en cours ..."
                    Lang_Message(1) = "Auteur"
                    Lang_Message(2) = "Version"
                    Lang_Message(3) = "Changement dans"
                    Lang_Message(4) = "Changer régulièrement votre fond d'écran sans avoir à vous en préoccuper grâce à ZapDropbox de ZapWallPaper. En effet, ZapDropBox va vous permettre de faire défiler vos photos ou images sur votre écran."
                    Lang_Message(5) = "Erreur"
                    Lang_Message(6) = "ATTENTION, vous êtes en mode client !"
                    Lang_Message(7) = "Voulez-vous appliquer ces paramètres pour tous ?"
                    Lang_Message(8) = "changement en cours"
                Case "en"
                    Def_Langue()
                Case Else
                    Def_Langue()
            End Select

            ' This runs even when the code fell through to English, so an unknown code is stored
            ' exactly as given.
            ecrireINI(Fich_Config_Local_INI, "Param", "Langue", Langue)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs one queued command and removes an entry, so each call advances the queue by one. The
    ''' guard tests the entry at index nb_imagemagick, while the command launched is the one at
    ''' index 1. That command runs hidden at below-normal priority, and the call blocks until it
    ''' exits. The remaining entries then move down one slot: with 3 queued, entries 2 and 3 become
    ''' 1 and 2, the count drops to 2 and the array is shrunk to that bound.
    ''' </summary>
    Public Sub exec_ImageMagick()
        Try
            If nb_imagemagick > 0 Then
                If tb_imagemagick(nb_imagemagick).prog <> Nothing Then
                    Dim nmprocess As New Process
                    nmprocess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    nmprocess.StartInfo.FileName = tb_imagemagick(1).prog
                    nmprocess.StartInfo.Arguments = tb_imagemagick(1).arguments
                    If (IO.File.Exists(tb_imagemagick(1).prog)) Then
                        nmprocess.Start()
                        ' PriorityClass can only be set on a process that has started, hence this
                        ' follows Start.
                        nmprocess.PriorityClass = ProcessPriorityClass.BelowNormal
                        nmprocess.WaitForExit()
                        nmprocess.Close()
                    Else
                        MsgBox("Error : " & tb_imagemagick(1).prog)
                    End If
                    For j As Integer = 1 To nb_imagemagick - 1
                        tb_imagemagick(j) = tb_imagemagick(j + 1)
                    Next
                End If
                ' The count is decremented even when the tail entry had no program; no shift
                ' happens then, so ReDim Preserve simply drops that tail entry.
                nb_imagemagick -= 1
                ReDim Preserve tb_imagemagick(nb_imagemagick)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Trims the working set of the current process: passing -1 for both sizes asks Windows to page
    ''' out as much as it can. This parameterless Sub shares its name with the three-argument
    ''' Declare above, and the call inside binds to the Declare by its arguments rather than to
    ''' itself.
    ''' </summary>
    Public Sub SetProcessWorkingSetSize()
        Try
            Dim leProcess As System.Diagnostics.Process
            leProcess = System.Diagnostics.Process.GetCurrentProcess
            SetProcessWorkingSetSize(leProcess.Handle, -1, -1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps killing processes with the given name until a lookup finds none, pumping messages
    ''' between passes. Each pass queries again before killing, so processes started in the meantime
    ''' are caught as well. The name is the process name without its extension, as
    ''' GetProcessesByName expects.
    ''' </summary>
    Public Sub Attendre_fin_processus(ByVal Nom_Processus As String)
        On Error Resume Next
        Dim theProcesses() As Process
        theProcesses = Process.GetProcessesByName(Nom_Processus)
        While theProcesses.Length > 0
            theProcesses = Process.GetProcessesByName(Nom_Processus)
            Tuer_processus(Nom_Processus)
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Kills every process with the given name; if Kill fails, for example on one that has already
    ''' exited, On Error Resume Next moves on to the next process.
    ''' </summary>
    Public Sub Tuer_processus(ByVal Nom_Processus As String)
        On Error Resume Next
        Dim p As System.Diagnostics.Process
        Dim theProcesses() As Process
        theProcesses = Process.GetProcessesByName(Nom_Processus)
        For Each p In theProcesses
            p.Kill()
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Returns how many processes currently run under this name; 0 means none.
    ''' </summary>
    Public Function nb_processus(ByVal Nom_Processus As String) As Integer
        On Error Resume Next
        Dim theProcesses() As Process
        theProcesses = Process.GetProcessesByName(Nom_Processus)
        Return theProcesses.Length
    End Function


    ''' <summary>
    ''' Steps back one picture and applies it with the portrait filter bypassed. Clearing the queue
    ''' first means SetWallpaper starts with no pending commands. In random mode it walks the
    ''' permutation backwards: t_rnd_index 1 becomes 0, which wraps to nb_images, and the entry TAB
    ''' plus five digits then gives the picture index. Otherwise the picture index itself wraps the
    ''' same way.
    ''' </summary>
    Public Sub Previous()
        Try
            b_timer = False
            nb_imagemagick = 0
            ReDim tb_imagemagick(nb_imagemagick)
            If nb_images > 0 Then
                If AutoAleatoire = True Then
                    t_rnd_index -= 1
                    If t_rnd_index <= 0 Then t_rnd_index = nb_images
                    s_image_index = xFile_index.GetElementValue("xml/RND", "TAB" & Format(t_rnd_index, "00000"), 0)
                Else
                    s_image_index -= 1
                    If s_image_index <= 0 Then s_image_index = nb_images
                End If
                s_image = xFile_image.GetElementValue("xml/Chemin", "Img" & s_image_index, 0)
            End If

            ' The shared INI is written before the picture is applied. With nb_images at 0,
            ' s_image is left as it was and that same path is still passed on.
            Call ecrireINI_ZapDropBox(Fich_Config_Dropb_INI)
            SetWallpaper(s_image, True)
            ' Records how many queued commands remain after SetWallpaper; this is 0 unless
            ' something queued commands during that call.
            nb_imagemagick_tot = nb_imagemagick
            b_timer = True
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Chooses the next picture path, returns it and also leaves it in s_image; an empty catalog
    ''' returns the current s_image unchanged, and any error returns Nothing. The random branch
    ''' advances through the stored permutation: t_rnd_index 10 of 10 wraps to 1, and TAB00001 then
    ''' gives the picture index. The sequential branches start from the index stored in the shared
    ''' INI rather than the local one, so the sequence continues from whatever that file holds.
    ''' </summary>
    Public Function Rand() As String
        Try
            If nb_images > 0 Then

                'Detection configuration master
                Dim mode As Integer
                If ZapDropbox_AUTO = True Then
                    mode = 0
                Else
                    mode = ZapDropbox_MODE
                End If
                ' The flag is cleared before the pick, so the override applies to exactly one
                ' call.
                ZapDropbox_AUTO = False

                ' Mode 1 only follows the index stored in the shared INI. Mode 2 advances the
                ' index and writes it there. Any other mode advances it too, and writes it unless
                ' ZapDropbox_MODE is 1, so a client's local pick stays its own.
                Select Case mode
                    Case 1
                        ' Takes the index from the shared INI as it is, without advancing it or
                        ' checking its range.
                        s_image_index = lireINI(Fich_Config_Dropb_INI, "Picture", "index")
                        ' The stamp is the file date text followed by hour, minute and second,
                        ' separated by slashes. Setting the _old copy to the same value leaves the
                        ' two equal after this read.
                        Attribut_FichDropb = FileDateTime(Fich_Config_Dropb_INI).Date & "/" & FileDateTime(Fich_Config_Dropb_INI).Hour & "/" & FileDateTime(Fich_Config_Dropb_INI).Minute & "/" & FileDateTime(Fich_Config_Dropb_INI).Second
                        Attribut_FichDropb_old = Attribut_FichDropb
                        s_image = xFile_image.GetElementValue("xml/Chemin", "Img" & s_image_index, 0)
                    Case 2
                        If AutoAleatoire = True Then
                            t_rnd_index += 1
                            If t_rnd_index > nb_images Then t_rnd_index = 1
                            s_image_index = xFile_index.GetElementValue("xml/RND", "TAB" & Format(t_rnd_index, "00000"), 0)
                        Else
                            s_image_index = lireINI(Fich_Config_Dropb_INI, "Picture", "index")
                            s_image_index += 1
                            If s_image_index > nb_images Then s_image_index = 1
                        End If

                        ' Str puts a leading space before positive numbers, so the INI receives "
                        ' 7" for 7. The stamp is taken after the write, so it reflects this write.
                        ecrireINI(Fich_Config_Dropb_INI, "Picture", "index", Str(s_image_index))
                        Attribut_FichDropb = FileDateTime(Fich_Config_Dropb_INI).Date & "/" & FileDateTime(Fich_Config_Dropb_INI).Hour & "/" & FileDateTime(Fich_Config_Dropb_INI).Minute & "/" & FileDateTime(Fich_Config_Dropb_INI).Second
                        Attribut_FichDropb_old = Attribut_FichDropb
                        s_image = xFile_image.GetElementValue("xml/Chemin", "Img" & s_image_index, 0)
                    Case Else
                        If AutoAleatoire = True Then
                            t_rnd_index += 1
                            If t_rnd_index > nb_images Then t_rnd_index = 1
                            s_image_index = xFile_index.GetElementValue("xml/RND", "TAB" & Format(t_rnd_index, "00000"), 0)
                        Else
                            s_image_index = lireINI(Fich_Config_Dropb_INI, "Picture", "index")
                            s_image_index += 1
                            If s_image_index > nb_images Then s_image_index = 1
                        End If

                        If Not ZapDropbox_MODE = 1 Then
                            ecrireINI(Fich_Config_Dropb_INI, "Picture", "index", Str(s_image_index))
                            Attribut_FichDropb = FileDateTime(Fich_Config_Dropb_INI).Date & "/" & FileDateTime(Fich_Config_Dropb_INI).Hour & "/" & FileDateTime(Fich_Config_Dropb_INI).Minute & "/" & FileDateTime(Fich_Config_Dropb_INI).Second
                            Attribut_FichDropb_old = Attribut_FichDropb
                        End If
                        s_image = xFile_image.GetElementValue("xml/Chemin", "Img" & s_image_index, 0)
                End Select
            End If
            Return s_image
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the catalog when the folder's picture count has changed, then tries pictures until
    ''' one is accepted. SetWallpaper returns False for a missing file or, when not forced, for a
    ''' portrait picture while NonFormatPortrait is set. And evaluates every operand, so each test
    ''' of the loop condition calls Rand and SetWallpaper; with the i &lt; 5 cap that allows at most
    ''' six attempts. Errors are shown in a message box.
    ''' </summary>
    Public Sub ZapWallPaper()
        Try
            Dim i As Integer
            i = 0

            Call lectureINI_ZapDropbox(Fich_Config_Dropb_INI)
            ' Only the count is compared, so replacing one file with another while keeping the
            ' same total does not trigger a rebuild.
            If nb_images_change(Repertoire_dropbox) = True Then Call Sauvegarder_Configuration(Repertoire_dropbox, True)
            If nb_images > 0 Then
                While SetWallpaper(Rand(), False) = False And s_image_index < (nb_images - 1) And i < 5
                    Application.DoEvents()
                    s_image_index += 1
                    i += 1
                End While
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Prepares and applies one picture, returning True once it is accepted. The size is read first
    ''' and the Image disposed at once, because Image.FromFile keeps the file open until disposal.
    ''' The picture is scaled into WallPaper.bmp, can go through an effect into Effet.png and
    ''' through Wallpaper_Filtre into WallPaper_titre.bmp, all in Repertoire_utilisateur; the last
    ''' file produced becomes nm_imagemagick. A missing file, the working copy itself or a rejected
    ''' portrait returns False. An exception after acceptance still returns True.
    ''' </summary>
    Public Function SetWallpaper(ByVal ipath As String, ByVal forcer As Boolean) As Boolean
        Try
            If System.IO.File.Exists(ipath) Then
                Dim m_image As Image
                Dim m_hauteur, m_largeur As Integer
                'on lit la hauteur et la largeur de l'image
                m_image = Image.FromFile(ipath)
                m_hauteur = m_image.Height
                m_largeur = m_image.Width
                m_image.Dispose()

                'On lit la hauteur et la largeur de l'écran
                Dim ecran_hauteur As Integer = Screen.PrimaryScreen.Bounds.Height
                Dim ecran_largeur As Integer = Screen.PrimaryScreen.Bounds.Width

                Dim path As String = Good_DIR(Repertoire_utilisateur)

                Dim output_jpg As String = path & "WallPaper.bmp"
                Dim s_output_jpg As String = path & "Effet.png"
                Dim o_jpg As String = path & "WallPaper_titre.bmp"
                'Si le répertoire n'existe pas
                If (System.IO.Directory.Exists(path)) Then
                Else
                    'on le créer
                    System.IO.Directory.CreateDirectory(path)
                End If

                ' Refuses the working copy as input, because Resize_Picture would read and
                ' overwrite the same file; the function then returns its default False.
                If ipath = output_jpg Then Exit Function

                ' s_image and the displayed file name are updated before the portrait check, so a
                ' rejected portrait still becomes the current picture.
                s_image = ipath
                'Mise à jour du fichier en cours
                NomFichier_en_fond_ecran = System.IO.Path.GetFileName(s_image)

                If forcer = False Then
                    If NonFormatPortrait = True Then
                        ' Portrait means narrower than tall, such as 1080x1920; forced calls such
                        ' as the one from Previous skip this test.
                        If m_largeur < m_hauteur Then
                            SetWallpaper = False
                            Form3.Actualiser_Affichage_Temps(True)
                            Exit Function
                        End If
                    End If
                End If


                SetWallpaper = True

                'si image supérieur redimensionner l'image
                Call Resize_Picture(s_image, output_jpg)

                If b_Around = True Then
                    Dim rnd As New System.Random
                    Dim Choice_Around_aleat As Integer
                    If Choice_Around = 0 Then
                        ' With Choice_Around at 0, an effect is drawn from 1 to 5, because Next
                        ' excludes its upper bound. Case 6 is therefore reached only when
                        ' Choice_Around is set to 6.
                        Choice_Around_aleat = rnd.Next(1, 6)
                    Else
                        Choice_Around_aleat = Choice_Around
                    End If

                    Select Case Choice_Around_aleat
                        Case 1
                            Call Effet_Around(output_jpg, s_output_jpg)
                        Case 2
                            Call Effet_Around_2(output_jpg, s_output_jpg)
                        Case 3
                            Call Effet_Around_3(output_jpg, s_output_jpg)
                        Case 4
                            Call Effet_Around_4(output_jpg, s_output_jpg, ipath)
                        Case 5
                            Call Effet_Around_5(output_jpg, s_output_jpg)
                        Case 6
                            Call cartoon_image(output_jpg, s_output_jpg)
                        Case Else
                            Call Effet_Around(output_jpg, s_output_jpg)
                    End Select
                    ' Later steps read the effect output instead of the scaled copy.
                    output_jpg = s_output_jpg
                End If

                If b_FileName = True Or b_Around = True Then
                    Call Wallpaper_Filtre(output_jpg, o_jpg, ipath)
                Else
                    o_jpg = output_jpg
                End If
                ' nm_imagemagick now holds the file to show, whether or not it is applied right
                ' away.
                nm_imagemagick = o_jpg

                ' The picture is applied here only when no commands are queued; otherwise the path
                ' waits in nm_imagemagick, which SetWallpaper_Afficher applies with the same
                ' registry values. The registry style values are written before the system call so
                ' they take effect together with it.
                If nb_imagemagick = 0 Then
                    Dim recupKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\\Desktop", True)
                    recupKey.SetValue("WallpaperStyle", "0")
                    recupKey.SetValue("TileWallpaper", "0")
                    SystemParametersInfo(20, 0, nm_imagemagick, 3)
                    recupKey.Close()
                End If

                Form3.Actualiser_Affichage_Temps(True)

            End If

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Scales the picture according to ResolutionMAX and saves it to FichierDestination, whatever
    ''' that file's extension. It saves PNG data when b_Around is set, since the file then feeds the
    ''' effect calls, and BMP otherwise. The work goes through Form6's hidden picture boxes, with
    ''' PictureBox2 taking the scaled size.
    ''' </summary>
    Private Sub Resize_Picture(ByVal FichierSource As String, ByVal FichierDestination As String)

        Dim Image_petite As Bitmap
        Dim Image_grande As Bitmap
        Dim Format_Picture As Double
        Dim Format_Ecran As Double
        Dim Graph As Graphics

        Dim hauteurimage, largeurimage As Integer
        Dim newhauteurimage, newlargeurimage As Integer

        Try
            Form6.PictureBox1.Visible = False
            ' The picture's own pixel width and height are read from the Image: Mono does not
            ' AutoSize a hidden box.
            Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Form6.PictureBox1.Image = Drawing.Image.FromFile(FichierSource)

            largeurimage = Form6.PictureBox1.Image.Width
            hauteurimage = Form6.PictureBox1.Image.Height

            newlargeurimage = 320

            newhauteurimage = CInt((newlargeurimage * hauteurimage) / largeurimage)

            ' Example on a 1920x1080 screen with a 4000x3000 picture. Mode 0 gives 1920x1440. Mode
            ' 1 compares the ratios 1.33 and 1.78, fits the width and also gives 1920x1440. Mode 2
            ' gives 1920x1080. The default 7 gives 1344x1008. CInt rounds to the nearest integer,
            ' with ties going to even.
            Select Case ResolutionMAX
                Case 0
                    If largeurimage < hauteurimage Then
                        newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                        newlargeurimage = CInt((newhauteurimage * largeurimage) / hauteurimage)
                    Else
                        newlargeurimage = Screen.PrimaryScreen.Bounds.Width
                        newhauteurimage = CInt((newlargeurimage * hauteurimage) / largeurimage)
                    End If
                Case 1
                    If largeurimage < hauteurimage Then
                        newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                        newlargeurimage = CInt((newhauteurimage * largeurimage) / hauteurimage)
                    Else
                        Format_Ecran = Screen.PrimaryScreen.Bounds.Width / Screen.PrimaryScreen.Bounds.Height
                        Format_Picture = largeurimage / hauteurimage
                        ' A picture whose ratio is wider than the screen's is fitted to the height
                        ' and overflows in width: 3000x1000 on 1920x1080 becomes 3240x1080.
                        ' Otherwise it is fitted to the width, so the screen is covered either
                        ' way.
                        If Format_Picture > Format_Ecran Then
                            newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                            newlargeurimage = CInt((newhauteurimage * largeurimage) / hauteurimage)
                        Else
                            newlargeurimage = Screen.PrimaryScreen.Bounds.Width
                            newhauteurimage = CInt((newlargeurimage * hauteurimage) / largeurimage)
                        End If
                    End If
                Case 2
                    If largeurimage < hauteurimage Then
                        newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                        newlargeurimage = CInt((newhauteurimage * largeurimage) / hauteurimage)
                    Else
                        ' Landscape pictures are stretched to the exact screen size, ignoring
                        ' their own ratio.
                        newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                        newlargeurimage = Screen.PrimaryScreen.Bounds.Width
                    End If
                Case Else
                    If largeurimage < hauteurimage Then
                        ' ResolutionMAX counts tenths of the screen: 7 on a screen 1080 pixels
                        ' high gives a portrait height of 756. Values above 10 produce a picture
                        ' larger than the screen.
                        newhauteurimage = CInt((Screen.PrimaryScreen.Bounds.Height * ResolutionMAX * 10 / 100))
                        newlargeurimage = CInt((newhauteurimage * largeurimage) / hauteurimage)
                    Else
                        newlargeurimage = CInt((Screen.PrimaryScreen.Bounds.Width * ResolutionMAX * 10 / 100))
                        newhauteurimage = CInt((newlargeurimage * hauteurimage) / largeurimage)
                    End If
            End Select

            ' A copy of the loaded image is drawn, scaled, onto a new bitmap of the target size.
            Image_grande = New Bitmap(Form6.PictureBox1.Image)
            Image_petite = New Bitmap(newlargeurimage, newhauteurimage)
            Graph = Graphics.FromImage(Image_petite)
            Graph.DrawImage(Image_grande, 0, 0, newlargeurimage, newhauteurimage)

            Form6.PictureBox2.Left = 5
            Form6.PictureBox2.Top = 5
            Form6.PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            Form6.PictureBox2.Width = newlargeurimage
            Form6.PictureBox2.Height = newhauteurimage

            Form6.PictureBox2.Image = Image_petite
            If b_Around = True Then
                Form6.PictureBox2.Image.Save(FichierDestination, ImageFormat.Png)
            Else
                Form6.PictureBox2.Image.Save(FichierDestination, ImageFormat.Bmp)
            End If

            ' The Graphics object and the images are disposed, which releases the source file and
            ' the bitmap memory before the next call loads PictureBox1 again.
            Graph.Dispose()
            Image_grande.Dispose()
            Image_grande = Nothing
            Image_petite = Nothing
            Form6.PictureBox1.Image.Dispose()
            Form6.PictureBox2.Image.Dispose()

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Applies a given file as the default wallpaper. It sets Form3.ntInc's icon, fits the picture
    ''' to the screen into WallPaper.bmp under the user's application data folder, and writes
    ''' WallpaperStyle 1. It then passes that file to SystemParametersInfo and trims the working
    ''' set. A missing source file does nothing.
    ''' </summary>
    Public Sub SetWallpaper_DEF(ByVal ipath As String)
        Dim recupKey As RegistryKey
        Dim path As String
        Try
            If System.IO.File.Exists(ipath) Then
                recupKey = Registry.CurrentUser.OpenSubKey("Control Panel\\Desktop", True)

                path = Good_DIR(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)

                Form3.ntInc.Icon = My.Resources.ZapDropbox_2

                Call AdapterImage_Ecran(ipath, path & "WallPaper.bmp")

                recupKey.SetValue("WallpaperStyle", "1")
                recupKey.SetValue("TileWallpaper", "0")
                SystemParametersInfo(20, 0, path & "WallPaper.bmp", 3)
                recupKey.Close()
                SetProcessWorkingSetSize()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the file that SetWallpaper left in nm_imagemagick, using the same registry values
    ''' SetWallpaper writes; nothing happens if that file is absent.
    ''' </summary>
    Public Sub SetWallpaper_Afficher()
        Dim recupKey As RegistryKey
        Dim path As String
        Try
            If System.IO.File.Exists(nm_imagemagick) Then
                recupKey = Registry.CurrentUser.OpenSubKey("Control Panel\\Desktop", True)

                path = Good_DIR(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)

                recupKey.SetValue("WallpaperStyle", "0")
                recupKey.SetValue("TileWallpaper", "0")
                SystemParametersInfo(20, 0, nm_imagemagick, 3)
                recupKey.Close()
                SetProcessWorkingSetSize()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales a picture so it covers the primary screen, using the same rule as ResolutionMAX 1,
    ''' and always saves it as BMP; on a 1920x1080 screen, a 1000x2000 portrait becomes 540x1080.
    ''' The dimensions come from the AutoSize PictureBox control rather than from the Image. The
    ''' Double results are converted to Integer on assignment, rounding to the nearest value.
    ''' </summary>
    Private Sub AdapterImage_Ecran(ByVal FichierSource As String, ByVal FichierDestination As String)

        Dim Image_petite As Bitmap
        Dim Image_grande As Bitmap
        Dim Format_Picture As Double
        Dim Format_Ecran As Double
        Dim Graph As Graphics

        Dim hauteurimage, largeurimage As Integer
        Dim newhauteurimage, newlargeurimage As Integer

        Try
            Form6.PictureBox1.Visible = False
            Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Form6.PictureBox1.Image = Drawing.Image.FromFile(FichierSource)

            largeurimage = Form6.PictureBox1.Width
            hauteurimage = Form6.PictureBox1.Height

            If largeurimage < hauteurimage Then
                newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                newlargeurimage = newhauteurimage * largeurimage / hauteurimage
            Else
                Format_Ecran = Screen.PrimaryScreen.Bounds.Width / Screen.PrimaryScreen.Bounds.Height
                Format_Picture = largeurimage / hauteurimage
                If Format_Picture > Format_Ecran Then
                    newhauteurimage = Screen.PrimaryScreen.Bounds.Height
                    newlargeurimage = newhauteurimage * largeurimage / hauteurimage
                Else
                    newlargeurimage = Screen.PrimaryScreen.Bounds.Width
                    newhauteurimage = newlargeurimage * hauteurimage / largeurimage
                End If
            End If

            Image_grande = New Bitmap(Form6.PictureBox1.Image)
            Image_petite = New Bitmap(newlargeurimage, newhauteurimage)
            Graph = Graphics.FromImage(Image_petite)
            Graph.DrawImage(Image_grande, 0, 0, newlargeurimage, newhauteurimage)

            Form6.PictureBox2.Left = 5
            Form6.PictureBox2.Top = 5
            Form6.PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            Form6.PictureBox2.Width = newlargeurimage
            Form6.PictureBox2.Height = newhauteurimage

            Form6.PictureBox2.Image = Image_petite
            Form6.PictureBox2.Image.Save(FichierDestination, ImageFormat.Bmp)

            Image_grande = Nothing
            Image_petite = Nothing
            Form6.PictureBox1.Image.Dispose()
            Form6.PictureBox2.Image.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the folder and everything in it when it exists; any error is swallowed.
    ''' </summary>
    Public Sub Effacer_repertorie(ByVal ipath As String)
        Try
            If System.IO.Directory.Exists(ipath) Then
                System.IO.Directory.Delete(ipath, True)
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Creates the folder together with any missing parent folders, as CreateDirectory does. A path
    ''' of Nothing returns at once, and an existing folder is left untouched.
    ''' </summary>
    Public Sub Creation_repertoire(ByVal ipath As String)
        Try
            If ipath = Nothing Then Exit Sub
            'Si le répertoire n'existe pas
            If System.IO.Directory.Exists(ipath) Then
            Else
                'on le créer
                Good_DIR(ipath)
                System.IO.Directory.CreateDirectory(ipath)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' There is no Try here, so a path of Nothing raises NullReferenceException in the caller.
    ''' </summary>
    Public Function Good_DIR(ByVal ipath As String) As String
        If ipath.EndsWith(IO.Path.DirectorySeparatorChar) = False Then
            ' "C:\Pics" becomes "C:\Pics\" ("/pics/" off Windows). A path already ending in the
            ' separator is returned unchanged.
            Return ipath & IO.Path.DirectorySeparatorChar
        Else
            Return ipath
        End If
    End Function

    ''' <summary>
    ''' Loads the catalog into xFile_image and the permutation file into xFile_index, then restores
    ''' the picture count and the permutation position. Sauvegarder_Configuration writes both files
    ''' before calling this. Any error is swallowed.
    ''' </summary>
    Public Sub Charger_Configuration()
        Try
            'rechargement du nombre d'images
            xFile_image.OpenFile(Fich_Config)
            nb_images = CInt(xFile_image.GetAttribute("xml/Chemin", "nb", 0))
            xFile_index.OpenFile(Fich_Config_XML)
            t_rnd_index = xFile_index.GetElementValue("xml/IMG", "Index", 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether the folder's current picture count differs from nb_images, and stores the
    ''' new count in nb_images_new. Paths shorter than 4 characters get an error notification and
    ''' return False, as do a missing folder and any error. Messages are pumped after every 301
    ''' matching files during long scans. For example, 10 images against a catalog of 9 returns True
    ''' and shows the update notice.
    ''' </summary>
    Public Function nb_images_change(ByVal ipath As String) As Boolean
        Dim filepath As String
        Dim search_option As SearchOption
        Dim i As Integer = 0
        Try
            If ipath.Trim.Length < 4 Then
                If My.Settings.b_show_notif Then Form3.Afficher_Info_bulle(Lang_Message(5), ipath)
                Exit Function
            End If

            Good_DIR(ipath)
            If b_Sub_Directory_images Then
                search_option = SearchOption.AllDirectories
            Else
                search_option = SearchOption.TopDirectoryOnly
            End If

            If System.IO.Directory.Exists(ipath) Then
                nb_images_new = 0
                Dim liste_fichiers() As String = IO.Directory.GetFiles(ipath, "*", search_option)
                For Each filepath In liste_fichiers
                    'On test l'extention
                    If Extention_OK(filepath) = True Then
                        nb_images_new += 1
                        i += 1
                        If i > 300 Then
                            i = 0
                            Application.DoEvents()
                        End If
                    End If
                Next

                If nb_images_new <> nb_images Then
                    nb_images_change = True
                    If My.Settings.b_show_notif Then Form3.Afficher_Info_bulle(Lang_Form2(23), ipath)
                Else
                    nb_images_change = False
                End If


            End If
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the catalog from the folder. It collects matching files into fichier, passes
    ''' entries 1..nb_images to TrierRapide_TEXTE, and writes them as Img1..ImgN, with the count in
    ''' the nb attribute, to Fich_Config. It then creates and saves a new permutation and loads both
    ''' files again. If the folder is missing or an error occurs, the previous catalog is loaded
    ''' instead, and an empty result is reported in a message box. b_show_form4 shows Form4 with a
    ''' progress bar during the scan.
    ''' </summary>
    Public Sub Sauvegarder_Configuration(ByVal ipath As String, ByVal b_show_form4 As Boolean)
        Dim filepath As String
        Dim search_option As SearchOption
        Dim i As Integer
        Dim xConfig As New XMLFile
        Dim j As Integer = 0

        Try
            ' Paths shorter than 4 characters only raise a notification; the catalog files are
            ' left as they were.
            If ipath.Trim.Length < 4 Then
                If My.Settings.b_show_notif Then Form3.Afficher_Info_bulle(Lang_Message(5), ipath)
            Else
                xConfig.CreateRoot("xml")
                xConfig.CreateAttribute("xml", "fr", "ZapWallPaper", 0)
                xConfig.CreateElement("xml", "config", Nothing, 0)

                'Créer l'index
                xConfig.CreateElement("xml", "Chemin", Nothing, 0)

                nb_images = 0

                Good_DIR(ipath)
                If b_Sub_Directory_images Then
                    search_option = SearchOption.AllDirectories
                Else
                    search_option = SearchOption.TopDirectoryOnly
                End If

                If System.IO.Directory.Exists(ipath) Then
                    If b_show_form4 Then
                        Form4.Show()
                        Form4.ProgressBar1.Maximum = 100
                        Form4.ProgressBar1.Value = 0
                        Application.DoEvents()
                    End If

                    Dim liste_fichiers() As String = IO.Directory.GetFiles(ipath, "*", search_option)
                    ' Only matching files raise the progress value: with 50 pictures among 200
                    ' files, the bar ends the scan at 25 and is set to 100 once the catalog has
                    ' been written.
                    For Each filepath In liste_fichiers
                        'On test l'extention
                        If Extention_OK(filepath) Then
                            nb_images += 1
                            ' ReDim Preserve grows the array by one slot per picture, keeping
                            ' fichier 1-based with slot 0 unused.
                            ReDim Preserve fichier(nb_images)
                            fichier(nb_images) = filepath
                            'Pour améliorer la vitesse
                            j += 1
                            If j > 10 Then
                                j = 0
                                Application.DoEvents()
                            End If

                            ' Progress is measured against the files of this call's own scan.
                            If b_show_form4 Then Form4.ProgressBar1.Value = nb_images / liste_fichiers.Length * 100
                        End If
                    Next filepath

                    TrierRapide_TEXTE(1, nb_images, fichier)

                    ' Str gives the count a leading space, which CInt in Charger_Configuration
                    ' accepts when reading it back.
                    xConfig.CreateAttribute("xml/Chemin", "nb", Str(nb_images), 0)

                    For i = 1 To nb_images
                        xConfig.CreateElement("xml/Chemin", "Img" & i, fichier(i), 0)
                    Next

                    'Sauvegarder
                    xConfig.SaveFile(Fich_Config)
                    xConfig.CloseFile()

                    'Générer le tableau aléatoire
                    If b_show_form4 Then Form4.ProgressBar1.Value = 100
                    Application.DoEvents()
                    ' The permutation is built for the new count and written with t_rnd_index
                    ' reset to 1, so random picking restarts from its first entry after every
                    ' rebuild.
                    Call Generer_tableau_Aleatoire(nb_images)
                    Call Ecrire_NEW_Aleatoire()
                    'On charge le nouveau nombre d'images
                    Call Charger_Configuration()
                    If b_show_form4 Then Form4.Close()
                    If nb_images = 0 Then
                        MsgBox(Lang_Form1(5) & vbCrLf & ipath, MsgBoxStyle.Critical, Nothing)
                    End If

                Else
                    'On charge le nouveau nombre d'images
                    Call Charger_Configuration()
                    'Si le répertoire n'existe pas
                    If nb_images = 0 Then
                        MsgBox(Lang_Form1(5) & vbCrLf & ipath, MsgBoxStyle.Critical, Nothing)
                    End If
                End If
            End If
            ' Setting nb_images_new to the count just loaded stops the next nb_images_change call
            ' from reporting the same change again.
            nb_images_new = nb_images

        Catch ex As Exception
            If b_show_form4 Then Form4.Close()
            'On charge le nouveau nombre d'images
            Call Charger_Configuration()
            'Si le répertoire n'existe pas
            If nb_images = 0 Then
                MsgBox(Lang_Form1(5) & vbCrLf & ipath, MsgBoxStyle.Critical, Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the permutation file. The current t_rnd_index goes under xml/IMG/Index, and each
    ''' t_rnd(i) goes under xml/RND as TAB plus i padded to five digits, such as TAB00042, the key
    ''' form Rand and Previous read. Messages are pumped after every 501 entries.
    ''' </summary>
    Public Sub Ecrire_NEW_Aleatoire()

        Dim j As Integer
        Dim i As Integer
        Dim xx As XMLFile
        Try
            xx = New XMLFile
            xx.CreateRoot("xml")
            xx.CreateAttribute("xml", "fr", "ZapWallPaper", 0)
            xx.CreateElement("xml", "Info", "Random Index", 0)
            xx.CreateElement("xml", "IMG", Nothing, 0)
            xx.CreateElement("xml/IMG", "Index", Str(t_rnd_index), 0)

            xx.CreateElement("xml", "RND", Nothing, 0)
            For i = 1 To t_max
                j = j + 1
                If j > 500 Then
                    j = 0
                    Application.DoEvents()
                End If
                xx.CreateElement("xml/RND", "TAB" & Format(i, "00000"), Str(t_rnd(i)), 0)
            Next
            xx.SaveFile(Fich_Config_XML)
            xx.CloseFile()
            xx = Nothing
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds t_rnd as a random permutation of 1..nb by drawing without replacement. The first l
    ''' slots of t_tri hold the numbers not yet drawn; one is picked uniformly, copied out, and the
    ''' rest are shifted left. For nb = 3, picks at 2, 2 and 1 take t_tri from 1,2,3 to 1,3 to 1 and
    ''' give t_rnd 2,3,1. With nb at 0, both arrays keep only slot 0 and t_max is 0.
    ''' </summary>
    Private Sub Generer_tableau_Aleatoire(ByVal nb As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        Dim rnd As New System.Random
        t_max = nb

        Dim t_tri(nb) As Integer
        ReDim t_rnd(nb)

        For i = 1 To nb
            t_tri(i) = i
        Next

        l = nb
        For i = 1 To nb
            ' Next excludes its upper bound, so j ranges over 1..l, which are exactly the undrawn
            ' slots.
            j = rnd.Next(1, l + 1)
            t_rnd(i) = t_tri(j)
            For k = j To l - 1
                t_tri(k) = t_tri(k + 1)
            Next
            l = l - 1
            ' Shrinking after the shift drops the duplicated last slot, so the upper bound stays
            ' equal to the count of numbers left.
            ReDim Preserve t_tri(l)
        Next
        t_rnd_index = 1
    End Sub

End Module
