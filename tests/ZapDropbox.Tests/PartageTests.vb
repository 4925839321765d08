<Collection("Programme")>
Public Class PartageTests
    Public Sub New(ByVal p As Programme)
    End Sub

    Private Shared Function Img(ByVal i As Integer) As String
        Return xFile_image.GetElementValue("xml/Chemin", "Img" & i, 0)
    End Function

    <Fact>
    Public Sub Serveur_puis_client_du_dossier_partage()
        Dim partage As String = Good_DIR(Repertoire_dropbox) & ".ZapDropbox.ini"
        File.Delete(partage)
        Try
            ' Serveur: the index of each new picture goes into the folder's INI.
            ZapDropbox_MODE = 2
            Fich_Config_Dropb_INI = partage
            Form3.ChangeWallpaperToolStripMenuItem.PerformClick()
            Programme.Attendre_fond_ecran()
            Assert.Equal(s_image_index.ToString(), lireINI(partage, "Picture", "index"))
            Assert.Equal(Img(s_image_index), s_image)

            ' Client: Rand follows that index, and tmFich changes the wallpaper when the file moves.
            ZapDropbox_MODE = 1
            Dim suivant As Integer = s_image_index Mod nb_images + 1
            ecrireINI(partage, "Picture", "index", suivant.ToString())
            File.SetLastWriteTime(partage, Now.AddSeconds(3))
            Dim fin As Date = Now.AddSeconds(30)
            While s_image <> Img(suivant) And Now < fin
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Equal(Img(suivant), s_image)
            Programme.Attendre_fond_ecran()
        Finally
            ZapDropbox_MODE = 0
            Fich_Config_Dropb_INI = Fich_Config_Local_INI
        End Try
    End Sub

    <Fact>
    Public Sub Tirage_selon_le_mode()
        Dim partage As String = Path.Combine(Nouveau_dossier(), ".ZapDropbox.ini")
        Fich_Config_Dropb_INI = partage
        AutoAleatoire = False
        Try
            ' Autonome, in order: the next index after the stored one, written back, so each pick
            ' (and each retry past a refused picture) moves on.
            ZapDropbox_MODE = 0
            ecrireINI(partage, "Picture", "index", nb_images.ToString())
            Assert.Equal(Img(1), Rand())
            Assert.Equal(Img(2), Rand())
            ' Serveur, in order: the next index, written back.
            ZapDropbox_MODE = 2
            Assert.Equal(Img(3), Rand())
            Assert.Equal("3", lireINI(partage, "Picture", "index"))
            ' Client: the shared index itself; a double-click picks locally once, not written.
            ZapDropbox_MODE = 1
            Assert.Equal(Img(3), Rand())
            ZapDropbox_AUTO = True
            Assert.Equal(Img(4), Rand())
            Assert.False(ZapDropbox_AUTO)
            Assert.Equal(Img(3), Rand())
        Finally
            ZapDropbox_MODE = 0
            AutoAleatoire = True
            Fich_Config_Dropb_INI = Fich_Config_Local_INI
        End Try
    End Sub
End Class
