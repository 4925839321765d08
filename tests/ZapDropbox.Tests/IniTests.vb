''' <summary>
''' Writes three settings to a fresh INI, reads them back both by key and into the module fields,
''' and checks a missing key and a missing file. The fields are shared module state, so their values
''' are saved first and restored in Finally.
''' </summary>
Public Class IniTests

    <Fact>
    Public Sub Regles_des_fichiers_INI()
        Dim fichier As String = Path.Combine(Nouveau_dossier(), "partage.ini")
        Dim resolution As Integer = ResolutionMAX, autour As Boolean = b_Around, temps As Integer = TempsChange
        Try
            ' ecrireINI_ZapDropBox writes "ResolutionMAX ", which reads back as "ResolutionMAX".
            ResolutionMAX = 3 : b_Around = False : TempsChange = 12
            ecrireINI_ZapDropBox(fichier)
            Assert.Equal("3", lireINI(fichier, "Param", "ResolutionMAX"))
            ' Section and key names match regardless of letter case.
            Assert.Equal("3", lireINI(fichier, "PARAM", "resolutionmax"))
            ResolutionMAX = 7 : b_Around = True : TempsChange = 5
            lectureINI_ZapDropbox(fichier)
            Assert.Equal(3, ResolutionMAX)
            Assert.False(b_Around)
            Assert.Equal(12, TempsChange)

            ' A missing key or file reads as "", and the setting keeps its value.
            Assert.Equal("", lireINI(fichier, "Param", "Absent"))
            Assert.Equal("", lireINI(fichier & ".absent", "Param", "ResolutionMAX"))
            ' Reading a missing file leaves the fields untouched, so ResolutionMAX is still the 3
            ' read earlier.
            lectureINI_ZapDropbox(fichier & ".absent")
            Assert.Equal(3, ResolutionMAX)
        Finally
            ResolutionMAX = resolution : b_Around = autour : TempsChange = temps
        End Try
    End Sub
End Class
