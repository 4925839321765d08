Public Class IndexTests

    <Fact>
    Public Sub Index_des_images_du_dossier()
        Dim dossier As String = Nouveau_dossier()
        Dim donnees As String = Nouveau_dossier()
        Creer_image(Path.Combine(dossier, "b.jpg"), 40, 30)
        Creer_image(Path.Combine(dossier, "a.png"), 40, 30)
        Creer_image(Path.Combine(dossier, "c.JPG"), 40, 30)
        Creer_image(Path.Combine(dossier, "sous", "d.jpg"), 40, 30)
        File.WriteAllText(Path.Combine(dossier, "notes.txt"), "")
        Fich_Config = Path.Combine(donnees, "Pictures.xml")
        Fich_Config_XML = Path.Combine(donnees, "Pictures-Random.xml")
        nb_images = 0

        b_Sub_Directory_images = False
        Sauvegarder_Configuration(dossier, False)
        Charger_Configuration()

        Assert.Equal(3, nb_images)
        Dim chemins As New List(Of String)
        Dim tirage As New List(Of Integer)
        For i As Integer = 1 To 3
            chemins.Add(xFile_image.GetElementValue("xml/Chemin", "Img" & i, 0))
            tirage.Add(CInt(xFile_index.GetElementValue("xml/RND", "TAB" & Format(i, "00000"), 0)))
        Next
        Assert.Equal({"a.png", "b.jpg", "c.JPG"}, chemins.Select(Function(c) Path.GetFileName(c)))
        Assert.Equal(Path.Combine(dossier, "a.png"), chemins(0))
        Assert.Equal({1, 2, 3}, tirage.OrderBy(Function(n) n))
        Assert.Equal(1, t_rnd_index)

        ' The subfolder's picture counts once subfolders are included, and a new picture is seen.
        b_Sub_Directory_images = True
        Assert.True(nb_images_change(dossier))
        Sauvegarder_Configuration(dossier, False)
        Charger_Configuration()
        Assert.Equal(4, nb_images)
        Assert.False(nb_images_change(dossier))
        Creer_image(Path.Combine(dossier, "e.jpg"), 40, 30)
        Assert.True(nb_images_change(dossier))
    End Sub
End Class
