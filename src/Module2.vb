''' <summary>
''' Loads and saves the program's settings in INI files through the Windows profile-string
''' functions, keeping every value in shared variables defined elsewhere. All reads go through
''' lireINI and all writes through ecrireINI. lectureINI_Local reads the mode and folder from the
''' local file and uses them to set Fich_Config_Dropb_INI, so it should run before that path is
''' used. ecrireINI_ZapDropBox then records the saved file's time stamp in two shared variables. The
''' module also holds a recursive in-place quicksort for string arrays.
''' </summary>
Module Module2

    ''' <summary>
    ''' The ANSI entry point fills the StringBuilder passed in; nSize tells the function how many
    ''' characters that buffer can take.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32


    '
    ' lire un fichier INI
    '
    Public Function lireINI(ByVal fichier As String, ByVal Entete As String, ByVal Variable As String) As String
        ' On success the result is the buffer text. If the API call throws, the result is Nothing.
        Try
            Dim t As New System.Text.StringBuilder(32768)
            ' A missing key or file gives an empty string, the default passed.
            ' Values longer than the 32768-character buffer are cut short.
            GetPrivateProfileString(Entete, Variable, "", t, 32768, fichier)
            lireINI = t.ToString
        Catch
            lireINI = Nothing
        End Try


    End Function

    '
    ' ecrire un fichier INI
    '
    Public Sub ecrireINI(ByVal fichier As String, ByVal entete As String, ByVal variable As String, ByVal valeur As String)
        Try
            ' The API's return value is dropped and any exception is caught and ignored, so
            ' callers get no sign that a write failed.
            WritePrivateProfileString(entete, variable, valeur, fichier)
        Catch e As Exception

        End Try
    End Sub

    '
    ' lire fichier INI Local
    '
    Public Sub lectureINI_Local()
        ' If a value cannot be converted to its variable's type, that variable keeps its old value
        ' and reading goes on with the next key.
        On Error Resume Next

        ZapDropbox_MODE = lireINI(Fich_Config_Local_INI, "Param", "Serveur")
        Repertoire_dropbox = lireINI(Fich_Config_Local_INI, "Param", "Repertoire_dropbox")
        AutoAleatoire = lireINI(Fich_Config_Local_INI, "Param", "AutoAleatoire")
        JouerSon_Clock = lireINI(Fich_Config_Local_INI, "Param", "JouerSonClock")
        JouerSon_Wallpaper = lireINI(Fich_Config_Local_INI, "Param", "JouerSonWallpaper")


        Langue = lireINI(Fich_Config_Local_INI, "Param", "Langue")

        ' Runs right after Langue is loaded and before the remaining keys are read.
        Change_Langue()

        StartMin = lireINI(Fich_Config_Local_INI, "Param", "StartMin")

        AutoStart = lireINI(Fich_Config_Local_INI, "Param", "AutoStart")
        b_Change_Start = lireINI(Fich_Config_Local_INI, "Param", "Change_Start")

        DisplayDefWallpaper = lireINI(Fich_Config_Local_INI, "Param", "DisplayDefWallpaper")

        ' Modes 1 and 2 both place the shared file, named ".ZapDropbox.ini", in the folder that
        ' Good_DIR builds from Repertoire_dropbox. Any other value points it at the local file.
        Select Case ZapDropbox_MODE
            Case 1
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case 2
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case Else
                Fich_Config_Dropb_INI = Fich_Config_Local_INI
        End Select

    End Sub

    '
    ' ecrire fichier INI local
    '
    Public Sub ecrireINI_Local()

        On Error Resume Next

        ecrireINI(Fich_Config_Local_INI, "Param", "Serveur", ZapDropbox_MODE)
        ecrireINI(Fich_Config_Local_INI, "Param", "Repertoire_dropbox", Good_DIR(Repertoire_dropbox))
        ecrireINI(Fich_Config_Local_INI, "Param", "AutoAleatoire", AutoAleatoire)
        ecrireINI(Fich_Config_Local_INI, "Param", "Change_Start", b_Change_Start)
        ecrireINI(Fich_Config_Local_INI, "Param", "JouerSonClock", JouerSon_Clock)
        ecrireINI(Fich_Config_Local_INI, "Param", "JouerSonWallpaper", JouerSon_Wallpaper)


        ecrireINI(Fich_Config_Local_INI, "Param", "StartMin", StartMin)
        ecrireINI(Fich_Config_Local_INI, "Param", "AutoStart", AutoStart)
        ecrireINI(Fich_Config_Local_INI, "Param", "DisplayDefWallpaper", DisplayDefWallpaper)

        ' The same derivation is repeated so the path follows a mode or folder that changed before
        ' saving.
        Select Case ZapDropbox_MODE
            Case 1
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case 2
                Fich_Config_Dropb_INI = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
            Case Else
                Fich_Config_Dropb_INI = Fich_Config_Local_INI
        End Select

        ' TempsReel goes into the local file here, and ecrireINI_ZapDropBox also writes it to the
        ' file it is given.
        ecrireINI(Fich_Config_Local_INI, "Param", "TempsReel", tr_imagemagick)

    End Sub

    '
    ' lire fichier INI
    '
    Public Sub lectureINI_ZapDropbox(ByVal nomfichier As String)
        On Error Resume Next

        b_Sub_Directory_images = lireINI(nomfichier, "Param", "Sub_Directory_images")
        ResolutionMAX = lireINI(nomfichier, "Param", "ResolutionMAX")

        b_FileName = lireINI(nomfichier, "Param", "FileName")
        Choice_Title = lireINI(nomfichier, "Param", "Choice_Title")

        b_Around = lireINI(nomfichier, "Param", "Around")
        Choice_Around = lireINI(nomfichier, "Param", "Choice_Around")

        TempsChange = lireINI(nomfichier, "Param", "TempsChange")

        NonFormatPortrait = lireINI(nomfichier, "Param", "NonFormatPortrait")
        AutoChangement = lireINI(nomfichier, "Param", "AutoChangement")

        tr_imagemagick = lireINI(nomfichier, "Param", "TempsReel")

        b_speedchange = lireINI(nomfichier, "Param", "SpeedChange")

        ' CInt throws on an empty or non-numeric index, and s_image_index then keeps its previous
        ' value.
        s_image_index = CInt(lireINI(nomfichier, "Picture", "index"))

    End Sub

    '
    ' ecrire fichier INI
    '
    Public Sub ecrireINI_ZapDropBox(ByVal nomfichier As String)
        On Error Resume Next
        Dim re_ecrire As Boolean

        ' In mode 1 the user is warned and asked to confirm. Answering No skips the block below,
        ' but TempsReel and SpeedChange are still written after it.
        If ZapDropbox_MODE = 1 Then
            MsgBox(Lang_Message(6), vbExclamation)
            If MsgBox(Lang_Message(7), vbYesNo) = vbYes Then
                re_ecrire = True
            Else : re_ecrire = False
            End If
        Else : re_ecrire = True
        End If

        If re_ecrire Then

            ecrireINI(nomfichier, "Param", "Sub_Directory_images", b_Sub_Directory_images)
            ecrireINI(nomfichier, "Param", "ResolutionMAX ", ResolutionMAX)

            ecrireINI(nomfichier, "Param", "FileName", b_FileName)
            ecrireINI(nomfichier, "Param", "Choice_Title", Choice_Title)

            ecrireINI(nomfichier, "Param", "Around", b_Around)
            ecrireINI(nomfichier, "Param", "Choice_Around", Choice_Around)

            ecrireINI(nomfichier, "Param", "TempsChange", TempsChange)

            ecrireINI(nomfichier, "Param", "NonFormatPortrait", NonFormatPortrait)
            ecrireINI(nomfichier, "Param", "AutoChangement", AutoChangement)

            ecrireINI(nomfichier, "Picture", "index", s_image_index)

        End If

        ecrireINI(nomfichier, "Param", "TempsReel", tr_imagemagick)
        ecrireINI(nomfichier, "Param", "SpeedChange", b_speedchange)

        ' Builds a stamp of the form date/hour/minute/second with no zero padding. For example,
        ' 9:05:07 gives "…/9/5/7".
        Attribut_FichDropb = FileDateTime(nomfichier).Date & "/" & _
            FileDateTime(nomfichier).Hour & "/" & _
            FileDateTime(nomfichier).Minute & "/" & _
            FileDateTime(Fich_Config_Dropb_INI).Second

        ' Both stamps are equal right after this module's own write.
        Attribut_FichDropb_old = Attribut_FichDropb


    End Sub

    '
    ' Trier un tableau de textes
    '
    Public Sub TrierRapide_TEXTE(ByVal Debut As Integer, ByVal fin As Integer, ByVal Tableau() As String)
        ' Sorts Tableau in place from Debut to fin inclusive, using the middle element as pivot.
        ' Because an array is a reference, the caller's array is sorted even though it is passed
        ' ByVal. Trace for ["c","a","b"] with bounds 0 and 2: the pivot is "a". G stops at 0 and D
        ' stops at 1, they swap to give ["a","c","b"], and the scan ends with G=1 and D=0. Only
        ' (1,2) then recurses, with pivot "c", and swaps to give ["a","b","c"].
        Dim G, D As Integer
        Dim p, TmpEchange As String
        If fin > Debut Then
            G = Debut
            D = fin
            p = Tableau((Debut + fin) \ 2)

            Do
                ' Both scans stop on elements equal to the pivot, which keeps them inside the
                ' range before the first swap.
                While p > Tableau(G) : G += 1 : End While
                While p < Tableau(D) : D -= 1 : End While

                If G <= D Then
                    TmpEchange = Tableau(G)
                    Tableau(G) = Tableau(D)
                    Tableau(D) = TmpEchange
                    G += 1 : D -= 1
                End If

            Loop While G <= D

            ' The range is now split: every element up to D is no greater than the pivot and every
            ' element from G is no less. Each non-trivial side is sorted recursively, and a side
            ' of one element or fewer ends the recursion.
            If Debut < D Then TrierRapide_TEXTE(Debut, D, Tableau)
            If G < fin Then TrierRapide_TEXTE(G, fin, Tableau)
        End If
    End Sub

End Module
