''' <summary>
''' Checks next and previous wallpaper, and the refusal of portrait pictures, on the shared Form3.
''' </summary>
<Collection("Programme")>
Public Class WallpaperTests
    Public Sub New(ByVal p As Programme)
    End Sub

    Private Shared Function Taille(ByVal Fichier As String) As Size
        Using i As Image = Image.FromFile(Fichier)
            Return i.Size
        End Using
    End Function

    <Fact>
    Public Sub Fond_ecran_suivant_puis_precedent()
        ' Default first, so the build gives WallPaper_titre.bmp at screen size.
        Form3.DefaultToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Dim avant As String = s_image

        Form3.ChangeWallpaperToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Dim suivant As String = s_image
        Assert.NotEqual(avant, suivant)
        Assert.Equal(Repertoire_utilisateur & "WallPaper_titre.bmp", nm_imagemagick)
        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, Taille(nm_imagemagick))
        ' The picture inside keeps its proportions, to the pixel.
        Dim source As Size = Taille(suivant)
        Dim dedans As Size = Taille(Repertoire_utilisateur & "WallPaper.bmp")
        ' Example: a source of 800x600 and an inner width of 1024 give 1024 × 600 / 800 = 768. The
        ' ±1 range allows for rounding.
        Assert.InRange(dedans.Width * source.Height / source.Width, dedans.Height - 1, dedans.Height + 1)

        Form3.WallpaperPreviousToolStripMenuItem.PerformClick()
        Programme.Attendre_fond_ecran()
        Assert.Equal(avant, s_image)
    End Sub

    <Fact>
    Public Sub Portrait_refuse_sauf_force()
        Dim portrait As String = Path.Combine(Repertoire_dropbox, "c.JPG")
        NonFormatPortrait = True
        Try
            ' c.JPG is 300x500, taller than wide, so it is refused unless forced.
            Assert.False(SetWallpaper(portrait, False))
            Assert.True(SetWallpaper(portrait, True))
        Finally
            NonFormatPortrait = False
            ' Resets the counter so that later waits do not wait on steps this test left queued.
            nb_imagemagick = 0
        End Try
    End Sub
End Class
