''' <summary>
''' Checks the picture index that Sauvegarder_Configuration writes and Charger_Configuration reads
''' back, against the shared Programme folder and one fresh folder. The class shares Programme's
''' Form3 and module state through the "Programme" collection. So the second test rebuilds the index
''' for Repertoire_dropbox at its end, and later tests in the collection see the original pictures
''' again.
''' </summary>
<Collection("Programme")>
Public Class IndexTests
    Private ReadOnly Programme As Programme

    Public Sub New(ByVal p As Programme)
        Programme = p
    End Sub

    <Fact>
    Public Sub Index_des_images_du_dossier()
        ' With subfolders off, only a.png, b.jpg and c.JPG count, and sous/d.jpg is left out,
        ' which gives 3.
        b_Sub_Directory_images = False
        Sauvegarder_Configuration(Repertoire_dropbox, False)
        Charger_Configuration()

        Assert.Equal(3, nb_images)
        Dim chemins As New List(Of String)
        Dim tirage As New List(Of Integer)
        For i As Integer = 1 To 3
            chemins.Add(xFile_image.GetElementValue("xml/Chemin", "Img" & i, 0))
            ' The RND entries are keyed TAB00001 to TAB00003 through Format(i, "00000"). Sorted,
            ' they must be exactly 1, 2, 3, so each picture appears once in the shuffle.
            tirage.Add(CInt(xFile_index.GetElementValue("xml/RND", "TAB" & Format(i, "00000"), 0)))
        Next
        Assert.Equal({"a.png", "b.jpg", "c.JPG"}, chemins.Select(Function(c) Path.GetFileName(c)))
        Assert.Equal(Path.Combine(Programme.Images, "a.png"), chemins(0))
        Assert.Equal({1, 2, 3}, tirage.OrderBy(Function(n) n))
        ' A freshly built index starts its shuffle position at 1.
        Assert.Equal(1, t_rnd_index)

        ' The subfolder's picture counts once subfolders are included, and a new picture is seen.
        b_Sub_Directory_images = True
        Assert.True(nb_images_change(Repertoire_dropbox))
        Sauvegarder_Configuration(Repertoire_dropbox, False)
        Charger_Configuration()
        Assert.Equal(4, nb_images)
        ' Once the index has been rebuilt, the count matches the folder, so no change is reported
        ' until e.jpg is added.
        Assert.False(nb_images_change(Repertoire_dropbox))
        Creer_image(Path.Combine(Programme.Images, "e.jpg"), 500, 300)
        Assert.True(nb_images_change(Repertoire_dropbox))
    End Sub

    <Fact>
    Public Sub Index_avec_progression_apres_un_dossier_vide()
        ' The folder is scanned while empty, then pictures come; the progress window is shown.
        Dim dossier As String = Nouveau_dossier()
        b_Sub_Directory_images = True
        ' This first call sees the folder while it is empty. The count of 2 afterwards shows that
        ' both pictures added later are indexed, including the one in a subfolder.
        nb_images_change(dossier)
        Creer_image(Path.Combine(dossier, "f.jpg"), 500, 300)
        Creer_image(Path.Combine(dossier, "sous", "g.png"), 500, 300)
        Sauvegarder_Configuration(dossier, True)
        Assert.Equal(2, nb_images)
        ' Puts the index back on the shared folder for the other tests in the collection.
        Sauvegarder_Configuration(Repertoire_dropbox, False)
    End Sub
End Class
