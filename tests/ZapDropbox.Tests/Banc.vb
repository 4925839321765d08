<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
