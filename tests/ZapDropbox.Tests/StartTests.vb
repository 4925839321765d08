Public Class StartTests

    ''' <summary>
    ''' ZapDropbox under Mono for a user of that HOME, with the registry keys Windows has.
    ''' </summary>
    Private Shared Function Lancement(ByVal Home As String, ByVal Exe As String) As ProcessStartInfo
        Dim registre As New ProcessStartInfo("sh", Programme.Sortie & "registry.sh")
        registre.UseShellExecute = False
        registre.EnvironmentVariables("HOME") = Home
        Process.Start(registre).WaitForExit()
        Dim info As New ProcessStartInfo("mono", Programme.Sortie & Exe)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("HOME") = Home
        info.EnvironmentVariables("LANG") = "fr_FR.UTF-8"
        info.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        info.EnvironmentVariables.Remove("XDG_PICTURES_DIR")
        Return info
    End Function

    ''' <summary>
    ''' Starts ZapDropbox.exe, and ends it once it has handed a wallpaper to the desktop stand-in;
    ''' returns that picture.
    ''' </summary>
    Private Shared Function Demarrer(ByVal Home As String) As String
        Using p As Process = Process.Start(Lancement(Home, "ZapDropbox.exe"))
            Dim ligne As Task(Of String) = Task.Run(Function()
                                                        Dim l As String
                                                        Do
                                                            l = p.StandardOutput.ReadLine()
                                                        Loop Until l Is Nothing OrElse l.StartsWith("wallpaper: ")
                                                        Return l
                                                    End Function)
            ligne.Wait(TimeSpan.FromSeconds(120))
            If Not p.HasExited Then p.Kill()
            Assert.True(ligne.IsCompleted AndAlso ligne.Result IsNot Nothing, "no wallpaper")
            Return ligne.Result.Substring(11)
        End Using
    End Function

    <Fact>
    Public Sub Premier_puis_second_demarrage()
        Dim home As String = Nouveau_dossier()
        Creer_image(Path.Combine(home, "Pictures", "a.jpg"), 640, 400)
        Creer_image(Path.Combine(home, "Pictures", "b.jpg"), 800, 500)
        Dim donnees As String = Path.Combine(home, ".config", "ZapWallPaper", "ZapDropbox", "1.0.0.0")
        Dim ini As String = Path.Combine(donnees, ".ZapDropbox.ini")

        ' First run: the language of the OS, the local settings and the index; the first wallpaper.
        Dim fond As String = Demarrer(home)
        Assert.Equal("fr", lireINI(ini, "Param", "Langue"))
        Assert.Equal(Path.Combine(home, "Pictures") & "/", lireINI(ini, "Param", "Repertoire_dropbox"))
        Assert.Equal("True", lireINI(ini, "Param", "Change_Start"))
        Assert.Contains("<Img2>" & Path.Combine(home, "Pictures", "b.jpg") & "</Img2>", File.ReadAllText(Path.Combine(donnees, "Pictures.xml")))
        Assert.Equal(Path.Combine(donnees, "WallPaper_titre.bmp"), fond)
        Using i As Image = Image.FromFile(fond)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, i.Size)
        End Using

        ' Later run: the settings are read back (full size, no effect), and the first-run branch,
        ' which would take the OS language again, is not taken.
        ecrireINI(ini, "Param", "Langue", "en")
        ecrireINI(ini, "Param", "ResolutionMAX", "10")
        ecrireINI(ini, "Param", "Around", "False")
        fond = Demarrer(home)
        Assert.Equal(Path.Combine(donnees, "WallPaper.bmp"), fond)
        Using i As Image = Image.FromFile(fond)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Width, i.Width)
        End Using
        Assert.Equal("en", lireINI(ini, "Param", "Langue"))
    End Sub

    <Fact>
    Public Sub Quitter_depuis_le_menu()
        Dim home As String = Nouveau_dossier()
        For Each nom As String In {"a.jpg", "b.jpg", "c.jpg"}
            Creer_image(Path.Combine(home, "Pictures", nom), 640, 400)
        Next
        Dim donnees As String = Path.Combine(home, ".config", "ZapWallPaper", "ZapDropbox", "1.0.0.0")

        ' Quit while the first wallpaper's steps are queued: they are dropped, the shuffle position
        ' and the settings are saved, and the process ends.
        Using p As Process = Process.Start(Lancement(home, "ZapDropbox.Tests.exe quitter"))
            Dim sortie As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(60000))
            Assert.Equal(0, p.ExitCode)
            Assert.DoesNotContain("wallpaper: ", sortie)
        End Using
        Assert.False(File.Exists(Path.Combine(donnees, "WallPaper_titre.bmp")))
        Assert.Contains("<Index> 2</Index>", File.ReadAllText(Path.Combine(donnees, "Pictures-Random.xml")))
        Assert.NotEmpty(Directory.GetFiles(Path.Combine(home, ".local"), "user.config", SearchOption.AllDirectories))
    End Sub
End Class
