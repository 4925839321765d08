''' <summary>
''' The test bench: fresh folders under one temporary folder of this run, and pictures made in
''' them.
''' </summary>
Module Banc
    Private ReadOnly Racine As String = Path.Combine(Path.GetTempPath(), "zapdropbox-tests-" & Process.GetCurrentProcess().Id)
    Private nb_dossiers As Integer

    Public Function Nouveau_dossier() As String
        nb_dossiers += 1
        Return Directory.CreateDirectory(Path.Combine(Racine, nb_dossiers.ToString())).FullName
    End Function

    ''' <summary>
    ''' A picture of one colour, its format taken from the file name.
    ''' </summary>
    Public Sub Creer_image(ByVal Fichier As String, ByVal W As Integer, ByVal H As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(Fichier))
        Using b As New Bitmap(W, H)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.FromArgb(W Mod 256, H Mod 256, 120))
            End Using
            b.Save(Fichier, If(Fichier.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
    End Sub
End Module

''' <summary>
''' Form3 started in this process as My.Application starts it, on its first run over a picture
''' folder: a.png, b.jpg, the portrait c.JPG and sous/d.jpg. The user folders are this run's own.
''' Form3_Load takes the test host's folder for the exe's; the stand-ins are in this output folder.
''' </summary>
Public Class Programme
    Public Shared ReadOnly Sortie As String = Good_DIR(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Images As String

    Public Sub New()
        Dim racine As String = Nouveau_dossier()
        Images = Path.Combine(racine, "Pictures")
        Creer_image(Path.Combine(Images, "a.png"), 640, 400)
        Creer_image(Path.Combine(Images, "b.jpg"), 800, 600)
        Creer_image(Path.Combine(Images, "c.JPG"), 300, 500)
        Creer_image(Path.Combine(Images, "sous", "d.jpg"), 900, 300)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(racine, "config"))
        Environment.SetEnvironmentVariable("XDG_PICTURES_DIR", Images)
        ' Mono looks for a program in the current folder first: the cmd stand-in is here.
        Environment.CurrentDirectory = Sortie
        Form3.Show()
        Repertoire_application = Sortie
    End Sub

    ''' <summary>
    ''' Lets tmTime run the queued ImageMagick steps until the wallpaper is handed on.
    ''' </summary>
    Public Shared Sub Attendre_fond_ecran()
        Dim fin As Date = Now.AddSeconds(120)
        While nb_imagemagick > 0 And Now < fin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.Equal(0, nb_imagemagick)
    End Sub
End Class

<CollectionDefinition("Programme")>
Public Class ProgrammeCollection
    Implements ICollectionFixture(Of Programme)
End Class
