' Builds ImageMagick command lines and hands them to convert.exe or composite.exe from the
' application folder, either running each one at once in a hidden, blocking process or, when
' bb_imagemagick is set, appending it to the tb_imagemagick queue. Effect, mask and resize helpers
' only assemble arguments and pass them to image_convert, so every step that reads a temporary
' file depends on the steps before it running first, in that order. Param_title_ini fills the
' module's font and background fields and the desktop size, and create_image_title_auto and
' create_image_title_std read them to draw a title band into Fond_filtre. Wallpaper_Filtre ties
' these together: it ensures a mask exists, loads a title style, draws the title, and composites
' the picture and title into the destination.
Imports System.IO

Module Module3
    ''' <summary>
    ''' Screen size in pixels, refreshed from the primary screen by Param_title_ini and
    ''' Wallpaper_Filtre; the title builders use the width as the band width.
    ''' </summary>
    Public desktopW As Integer
    Public desktopH As Integer
    Public Nom_Fich_filtre As String = "filtre.png"
    Dim file_ini As String
    ''' <summary>
    ''' Title style values set by Param_title_ini and pasted into ImageMagick arguments; font_size
    ''' and background_size go through CInt in create_image_title_auto, so they must hold whole
    ''' numbers.
    ''' </summary>
    Dim font_name As String
    Dim font_size As String
    Dim font_color1 As String
    Dim font_color2 As String
    Dim background_size As String
    Dim text_baseline_1 As String
    Dim text_baseline_2 As String
    Dim background_color As String
    Dim background_opacity As String
    ''' <summary>
    ''' Path of the title band image; create_image_title_std repoints it to Fond_filtre_2 once it
    ''' finishes, so later composites read the alpha-adjusted band.
    ''' </summary>
    Public Fond_filtre As String
    Public Fond_filtre_2 As String
    Public WallPaper As String
    Public Photo_resize As String
    Public Masque_def As String
    ''' <summary>
    ''' When True, Wallpaper_Filtre adds a title band built from the file name, and Effet_Around_4
    ''' leaves out its polaroid caption.
    ''' </summary>
    Public b_FileName As Boolean = False
    ''' <summary>
    ''' Style number given to Param_title_ini: 0 picks a random preset from 1 to 4, 1 to 5 pick that
    ''' preset, and any other value uses title.ini.
    ''' </summary>
    Public Choice_Title As Integer = 0
    Public b_Around As Boolean = True
    Public Choice_Around As Integer = 5

    ''' <summary>
    ''' Nothing runs while ARRET_ZAPWALLPAPER is True or convert.exe is missing. In queue mode the
    ''' counter is raised before ReDim Preserve, so it always equals the index of the newest entry.
    ''' In direct mode the call blocks until convert exits, without checking its exit code. Any
    ''' exception is shown in a message box rather than passed to the caller.
    ''' </summary>
    Public Sub image_convert(ByVal arguments As String)
        Try
            If ARRET_ZAPWALLPAPER = False Then
                If File.Exists(Repertoire_application & "convert.exe") = True Then
                    If bb_imagemagick = True Then
                        nb_imagemagick = nb_imagemagick + 1
                        ReDim Preserve tb_imagemagick(nb_imagemagick)
                        tb_imagemagick(nb_imagemagick).prog = Repertoire_application & "convert.exe"
                        tb_imagemagick(nb_imagemagick).arguments = arguments
                    Else
                        Dim process As New System.Diagnostics.Process
                        process.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
                        process.StartInfo.FileName = Repertoire_application & "convert.exe"
                        process.StartInfo.Arguments = arguments

                        If File.Exists(Repertoire_application & "convert.exe") Then
                            process.Start()
                            process.WaitForExit()
                            process.Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same gating, queueing and blocking behaviour as image_convert, but it runs composite.exe,
    ''' whose arguments list the overlay image first, then the background image, then the output.
    ''' </summary>
    Private Sub image_composite(ByVal arguments As String)
        Try
            If ARRET_ZAPWALLPAPER = False Then
                If File.Exists(Repertoire_application & "composite.exe") = True Then
                    If bb_imagemagick = True Then
                        nb_imagemagick = nb_imagemagick + 1
                        ReDim Preserve tb_imagemagick(nb_imagemagick)
                        tb_imagemagick(nb_imagemagick).prog = Repertoire_application & "composite.exe"
                        tb_imagemagick(nb_imagemagick).arguments = arguments
                    Else
                        Dim process As New System.Diagnostics.Process
                        process.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
                        process.StartInfo.FileName = Repertoire_application & "composite.exe"
                        process.StartInfo.Arguments = arguments

                        If File.Exists(Repertoire_application & "composite.exe") Then
                            process.Start()
                            process.WaitForExit()
                            process.Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each mask helper writes a plain W by H canvas into the user folder; Masque_Special draws a
    ''' gradient from gray80 at the top to black at the bottom.
    ''' </summary>
    Public Sub Masque_transparent(ByVal W As Integer, ByVal H As Integer)
        image_convert("-size " & W & "x" & H & " xc:transparent " & ControlChars.Quote & Repertoire_utilisateur & "MASK_transparent.png")
    End Sub

    Public Sub Masque_Noir(ByVal W As Integer, ByVal H As Integer)
        image_convert("-size " & W & "x" & H & " xc:black " & ControlChars.Quote & Repertoire_utilisateur & "MASK_noir.jpg")
    End Sub

    Public Sub Masque_Special(ByVal W As Integer, ByVal H As Integer)
        image_convert("-size " & W & "x" & H & " gradient:gray80-black " & ControlChars.Quote & Repertoire_utilisateur & "MASK_special.jpg" & ControlChars.Quote)
    End Sub

    Public Sub Masque_blanc(ByVal W As Integer, ByVal H As Integer)
        image_convert("-size " & W & "x" & H & " xc:white " & ControlChars.Quote & Repertoire_utilisateur & "MASK_blanc.jpg")
    End Sub

#Region "Handling Effects"

    ''' <summary>
    ''' Soft-edge effect: the alpha channel is blurred with transparent virtual pixels, so opacity
    ''' fades toward the borders, and -level then restores full opacity in the middle of the
    ''' picture.
    ''' </summary>
    Public Sub Effet_Around(ByVal Source_path As String, ByVal DestinationPath As String)
        Dim arguments As String = ControlChars.Quote & Source_path & ControlChars.Quote & " -alpha set -virtual-pixel transparent -channel A -blur 0x40  -level 40%%,100%% +channel " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        image_convert(arguments)
    End Sub

    ''' <summary>
    ''' The cloned layer is filled gray50 and given a 20-pixel bevelled frame; HardLight leaves the
    ''' mid-gray centre almost unchanged and lightens or darkens only the framed border.
    ''' </summary>
    Public Sub Effet_Around_2(ByVal Source_path As String, ByVal DestinationPath As String)
        Dim arguments As String = ControlChars.Quote & Source_path & ControlChars.Quote & " ( +clone -shave 20x20 -fill gray50 -colorize 100% -mattecolor gray50 -frame 20x20+3+4 -blur 0x2 ) -compose HardLight -composite " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        image_convert(arguments)
    End Sub

    ''' <summary>
    ''' The image's own alpha is spread, blurred and thresholded into a ragged mask, which
    ''' Copy_Opacity writes back as the transparency, giving torn-looking edges.
    ''' </summary>
    Public Sub Effet_Around_3(ByVal Source_path As String, ByVal DestinationPath As String)
        Dim arguments As String = ControlChars.Quote & Source_path & ControlChars.Quote & " ( +clone -alpha extract -virtual-pixel black -spread 70 -blur 0x3 -threshold 10%% -spread 70 -blur 0x.7 ) -alpha off -compose Copy_Opacity -composite " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        image_convert(arguments)
    End Sub

    ''' <summary>
    ''' When b_FileName is False, titre's file name with underscores and dots turned into spaces
    ''' becomes the polaroid caption; otherwise the polaroid is made without a caption.
    ''' '120x120&gt;' only shrinks pictures larger than 120 pixels.
    ''' </summary>
    Public Sub Effet_Around_4(ByVal Source_path As String, ByVal DestinationPath As String, ByVal titre As String)
        Dim arguments As String
        Dim texte As String

        If b_FileName = False Then
            texte = Path.GetFileNameWithoutExtension(titre)
            texte = Replace(texte, "_", " ")
            texte = Replace(texte, ".", " ")
            arguments = "-caption '" & ControlChars.Quote & texte & ControlChars.Quote & "' " & ControlChars.Quote & Source_path & ControlChars.Quote & " -thumbnail '120x120>' -font Ravie -gravity center -bordercolor Lavender -background navy  -polaroid -0 " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        Else
            arguments = ControlChars.Quote & Source_path & ControlChars.Quote & " -thumbnail '120x120>' -font Ravie -gravity center -bordercolor Lavender -background navy  -polaroid -0 " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        End If
        image_convert(arguments)
    End Sub

    ''' <summary>
    ''' A blurred, lightened copy is blended in only over a 40-pixel white-bordered mask, so just
    ''' the margin looks soft. A second black image with a 1-pixel white line is screened on top, so
    ''' only that thin line adds brightness.
    ''' </summary>
    Public Sub Effet_Around_5(ByVal Source_path As String, ByVal DestinationPath As String)
        Dim arguments As String = ControlChars.Quote & Source_path & ControlChars.Quote & " ( +clone -blur 0x3 +level 20%%,100%% ) ( +clone -gamma 0 -shave 40x40 -bordercolor white -border 40x40 ) -composite ( +clone -gamma 0 -shave 40x40 -bordercolor white -border 1x1 -bordercolor black -border 40x40 ) -compose screen -composite " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        image_convert(arguments)
    End Sub

    ''' <summary>
    ''' Four fixed temporary names in the user folder are overwritten on every call. The picture is
    ''' first fitted within 800x600, for example 1600x1000 becomes 800x500.
    ''' </summary>
    Public Sub cartoon_image(ByVal Source_path As String, ByVal Destination_path As String)
        Dim FichierTemp As String
        Dim FichierTemp2 As String
        Dim FichierTemp3 As String
        Dim FichierTemp4 As String
        FichierTemp = Repertoire_utilisateur & "tmpA1.jpg"
        FichierTemp2 = Repertoire_utilisateur & "tmpA2.jpg"
        FichierTemp3 = Repertoire_utilisateur & "tmpA3.jpg"
        FichierTemp4 = Repertoire_utilisateur & "tmpA4.jpg"

        Image_resize(Source_path, 800, 600, FichierTemp)

        ' Colour layer: a median filter removes noise, then each channel is cut to 10 levels,
        ' which gives the flat, poster-like fills.
        image_convert(ControlChars.Quote & FichierTemp & ControlChars.Quote & " -median 2 -separate -colors 10 +dither -combine -blur 0x1 " & ControlChars.Quote & FichierTemp2 & ControlChars.Quote)
        ' Edge layer: the grayscale copy is convolved with a vertical and a horizontal gradient
        ' kernel. Each result is squared by multiplying it with itself, the two are summed, and
        ' the sum is thresholded into a two-tone line map.
        image_convert("( " & ControlChars.Quote & FichierTemp & ControlChars.Quote & " -colorspace gray -median 2 ) ( -clone 0 -bias 50%% -convolve " & ControlChars.Quote & "-1,0,1,-1,0,1,-1,0,1" & ControlChars.Quote & " -solarize 50%% ) ( -clone 0 -bias 50%% -convolve " & ControlChars.Quote & "1,1,1,0,0,0,-1,-1,-1" & ControlChars.Quote & " -solarize 50%% ) ( -clone 1 -clone 1 -compose multiply -composite -gamma 2 ) ( -clone 2 -clone 2 -compose multiply -composite -gamma 2 ) -delete 0-2 -compose plus -composite -threshold 75%% " & ControlChars.Quote & FichierTemp3 & ControlChars.Quote)
        ' Multiplying the colour layer by the edge map draws the dark outlines onto the flat
        ' colours, before Effet_Around fades the edges.
        image_convert(ControlChars.Quote & FichierTemp2 & ControlChars.Quote & " " & ControlChars.Quote & FichierTemp3 & ControlChars.Quote & " -compose multiply -composite " & ControlChars.Quote & FichierTemp4 & ControlChars.Quote)
        Effet_Around(FichierTemp4, Destination_path)
    End Sub

#End Region

#Region "Conversion"

    ''' <summary>
    ''' The hidden PictureBox is set to AutoSize, so after loading the image its own size equals the
    ''' image size; the result is written as "WxH", such as "1920x1080". It returns Nothing for a
    ''' missing file or any load error.
    ''' </summary>
    Public Function Size_Image(ByVal FichierSource As String) As String
        Dim w, h As Integer
        Dim Taille As String
        Try
            If File.Exists(FichierSource) = True Then
                Form6.PictureBox1.Visible = False
                Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
                Form6.PictureBox1.Image = Image.FromFile(FichierSource)

                w = Form6.PictureBox1.Width
                h = Form6.PictureBox1.Height
                Taille = w & "x" & h

                ' Image.FromFile keeps the file locked until the image is disposed, so it is
                ' released as soon as the size has been read.
                Form6.PictureBox1.Image.Dispose()

                Return Taille
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Size must be "WxH". The source is stretched to exactly that size without keeping its
    ''' proportions, and the result is always encoded as BMP whatever the extension of
    ''' FichierDestination. Errors are silently ignored.
    ''' </summary>
    Private Sub Resize_Image(ByVal FichierSource As String, ByVal Size As String, ByVal FichierDestination As String)
        Try
            Form6.PictureBox1.Visible = False
            Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Form6.PictureBox1.Image = Image.FromFile(FichierSource)
            Dim ResImage As Bitmap
            Dim dim_x, dim_y As Integer
            Dim saveImage As Bitmap
            Dim Graph As Graphics

            Dim t() As String
            ' "1920x1080" splits into "1920" and "1080"; input with no "x" makes t(1) fail, and
            ' the empty Catch swallows it.
            t = Split(Size, "x")
            dim_x = CInt(t(0))
            dim_y = CInt(t(1))

            ResImage = New Bitmap(Form6.PictureBox1.Image)
            saveImage = New Bitmap(dim_x, dim_y)
            Graph = Graphics.FromImage(saveImage)
            Graph.DrawImage(ResImage, 0, 0, dim_x, dim_y)

            Form6.PictureBox2.Left = 5
            Form6.PictureBox2.Top = 5
            Form6.PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            Form6.PictureBox2.Width = dim_x
            Form6.PictureBox2.Height = dim_y
            Form6.PictureBox2.Image = saveImage
            Form6.PictureBox2.Image.Save(FichierDestination, System.Drawing.Imaging.ImageFormat.Bmp)

            Graph.Dispose()
            ResImage.Dispose()
            ResImage = Nothing
            saveImage = Nothing
            Form6.PictureBox1.Image.Dispose()
            Form6.PictureBox2.Image.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Two passes: drawing a matte point at 0,0 adds an alpha channel and writes a temporary PNG,
    ''' then the alpha is halved so the picture becomes half transparent. The result is a PNG named
    ''' after the source, in the user folder. The path is returned straight away, so in queue mode
    ''' the file is not created yet.
    ''' </summary>
    Private Function Convert_JPG_PNG(ByVal Source_path As String) As String
        Dim FichierTemp As String
        Dim Destination_path As String
        FichierTemp = Repertoire_utilisateur & "JPG_to_PNG.png"
        Destination_path = Repertoire_utilisateur & Path.GetFileNameWithoutExtension(Source_path) & ".png"

        image_convert(ControlChars.Quote & Source_path & ControlChars.Quote & " -fill none -draw " & ControlChars.Quote & "matte 0,0 point" & ControlChars.Quote & " " & ControlChars.Quote & FichierTemp & ControlChars.Quote)
        image_convert(ControlChars.Quote & FichierTemp & ControlChars.Quote & " -channel Alpha -evaluate Divide 2 " & ControlChars.Quote & Destination_path & ControlChars.Quote)
        Return Destination_path
    End Function

    Public Sub Image_resize(ByVal Source_path As String, ByVal W As Integer, ByVal H As Integer, ByVal DestinationPath As String)
        Image_resize_dim(Source_path, W, H, DestinationPath)
    End Sub

    ''' <summary>
    ''' ImageMagick's -resize fits the picture inside W by H while keeping its proportions, so the
    ''' output may be smaller than W by H on one side.
    ''' </summary>
    Public Sub Image_resize_dim(ByVal Source_path As String, ByVal W As Integer, ByVal H As Integer, ByVal DestinationPath As String)
        Dim arguments As String = ControlChars.Quote & Source_path & ControlChars.Quote & " -resize " & W & "x" & H & " " & ControlChars.Quote & DestinationPath & ControlChars.Quote
        image_convert(arguments)
    End Sub

#End Region

#Region "Font list"

    ''' <summary>
    ''' The listing goes through a batch file run by cmd, because only a shell can carry out the
    ''' &gt; redirection into list_font.txt. Any error is ignored.
    ''' </summary>
    Public Sub list_font()
        Dim F As StreamWriter
        Dim p As Process
        Try

            F = New StreamWriter(Repertoire_utilisateur & "list_font.bat")
            F.WriteLine(ControlChars.Quote & Repertoire_application & "convert.exe" & ControlChars.Quote & " -list font > " & ControlChars.Quote & Repertoire_utilisateur & "list_font.txt" & ControlChars.Quote)
            F.Close()

            p = New Process
            p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            p.StartInfo.FileName = "cmd"
            p.StartInfo.Arguments = "/c """ & Repertoire_utilisateur & "list_font.bat"""
            p.Start()
            ' At most five seconds are allowed before the process is killed, so a stuck listing
            ' cannot block the caller.
            p.WaitForExit(5000)
            If p.HasExited = False Then
                p.Kill()
            End If
            ' After the listing, preset 5 is loaded, or its ini file is created if missing.
            Param_title_ini(5)

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Paramétrage filtre"

    ''' <summary>
    ''' The local file_ini hides the module field of the same name, so the field is never set here.
    ''' For each preset, the hard-coded values are used only to create a missing ini file; an
    ''' existing file wins, and keys missing from it get defaults that are written back.
    ''' </summary>
    Public Sub Param_title_ini(ByVal choix As Integer)
        Dim t As Integer
        Dim rnd As New Random
        Dim file_ini As String

        desktopW = Screen.PrimaryScreen.Bounds.Width
        desktopH = Screen.PrimaryScreen.Bounds.Height

        ' With choix 0, title.ini is only seeded with defaults if it is missing; the style is then
        ' read from a random preset file.
        If choix = 0 Then
            file_ini = Repertoire_utilisateur & "title.ini"
            If File.Exists(file_ini) Then
            Else
                font_size = "32" : font_name = "Sneakerhead-BTN-Shadow" : font_color1 = "white" : font_color2 = "white" : background_size = "95"
                background_color = "black" : background_opacity = "2"
                ecrireINI(file_ini, "Font", "size", font_size)
                ecrireINI(file_ini, "Font", "name", font_name)
                ecrireINI(file_ini, "Font", "color1", font_color1)
                ecrireINI(file_ini, "Font", "color2", font_color2)
                ecrireINI(file_ini, "Background", "size", background_size)
                ecrireINI(file_ini, "Background", "color", background_color)
                ecrireINI(file_ini, "Background", "opacity", background_opacity)
            End If

            ' Random.Next leaves out its upper bound, so this picks 1 to 4 and preset 5 is reached
            ' only when it is asked for directly.
            t = rnd.Next(1, 5)
        Else
            t = choix
        End If

        Select Case t
            Case 1
                file_ini = Repertoire_utilisateur & "title" & t.ToString & ".ini"
                font_size = "32" : font_name = "Sneakerhead-BTN-Shadow" : font_color1 = "white" : font_color2 = "white" : background_size = "95"
                background_color = "black" : background_opacity = "2"

            Case 2
                file_ini = Repertoire_utilisateur & "title" & t.ToString & ".ini"
                font_size = "32" : font_name = "Sneakerhead-BTN-Shadow" : font_color1 = "white" : font_color2 = "white" : background_size = "95"
                background_color = "transparent" : background_opacity = "2"

            Case 3
                file_ini = Repertoire_utilisateur & "title" & t.ToString & ".ini"
                font_size = "22" : font_name = "Arial" : font_color1 = "black" : font_color2 = "black" : background_size = "70"
                background_color = "white" : background_opacity = "2"

            Case 4
                file_ini = Repertoire_utilisateur & "title" & t.ToString & ".ini"
                font_size = "22" : font_name = "Arial" : font_color1 = "black" : font_color2 = "black" : background_size = "70"
                background_color = "yellow" : background_opacity = "2"

            Case 5
                file_ini = Repertoire_utilisateur & "title" & t.ToString & ".ini"
                font_size = "22" : font_name = "Arial" : font_color1 = "white" : font_color2 = "white" : background_size = "70"
                background_color = "red" : background_opacity = "2"

            ' For an unknown choix the fields keep whatever values they held before, and those are
            ' written if title.ini does not exist yet.
            Case Else
                file_ini = Repertoire_utilisateur & "title.ini"
        End Select

        If File.Exists(file_ini) Then
            font_size = lireINI(file_ini, "Font", "size")
            ' A VB string equals Nothing when it is empty too, so an empty value read from the
            ' file also gets the default.
            If font_size = Nothing Then
                font_size = "32"
                ecrireINI(file_ini, "Font", "size", font_size)
            End If

            font_name = lireINI(file_ini, "Font", "name")
            If font_name = Nothing Then
                font_name = "Sneakerhead-BTN-Shadow"
                ecrireINI(file_ini, "Font", "name", font_name)
            End If

            font_color1 = lireINI(file_ini, "Font", "color1")
            If font_color1 = Nothing Then
                font_color1 = "white"
                ecrireINI(file_ini, "Font", "color1", font_color1)
            End If

            font_color2 = lireINI(file_ini, "Font", "color2")
            If font_color2 = Nothing Then
                font_color2 = "white"
                ecrireINI(file_ini, "Font", "color2", font_color2)
            End If

            background_size = lireINI(file_ini, "Background", "size")
            If background_size = Nothing Then
                ' Unlike the presets, a missing background size defaults to 85.
                background_size = "85"
                ecrireINI(file_ini, "Background", "size", background_size)
            End If

            background_color = lireINI(file_ini, "Background", "color")
            If background_color = Nothing Then
                background_color = "black"
                ecrireINI(file_ini, "Background", "color", background_color)
            End If

            background_opacity = lireINI(file_ini, "Background", "opacity")
            If background_opacity = Nothing Then
                background_opacity = "2"
                ecrireINI(file_ini, "Background", "opacity", background_opacity)
            End If
        Else
            ecrireINI(file_ini, "Font", "size", font_size)
            ecrireINI(file_ini, "Font", "name", font_name)
            ecrireINI(file_ini, "Font", "color1", font_color1)
            ecrireINI(file_ini, "Font", "color2", font_color2)
            ecrireINI(file_ini, "Background", "size", background_size)
            ecrireINI(file_ini, "Background", "color", background_color)
            ecrireINI(file_ini, "Background", "opacity", background_opacity)
        End If

        ' Using the point size as the text's y position puts the baseline one font height below
        ' the top of the band, so capitals just fit.
        text_baseline_1 = font_size
        text_baseline_2 = font_size

    End Sub

    ''' <summary>
    ''' Width is the title length times half the point size plus three point sizes. For 20
    ''' characters at 22 points: CInt(11) is 11, so 20*11 + 66 = 286. CInt rounds halves to even, so
    ''' 25 points gives 12, not 13.
    ''' </summary>
    Public Sub create_image_title_auto(ByVal Titre_filtre As String)
        Dim W_real As Integer
        Dim H_Real As Integer

        W_real = (Titre_filtre.Length * CInt(CInt(font_size) / 2)) + (CInt(font_size) * 3)
        H_Real = CInt(background_size)

        Titre_filtre = Replace(Titre_filtre, "_", " ")
        Titre_filtre = Replace(Titre_filtre, ".", " ")
        Titre_filtre = Replace(Titre_filtre, "'", "`")

        ' Short titles are widened to the screen width. For longer ones the band grows taller. For
        ' 120 characters at 32 points on a 1920 screen, W_real is 1920 + 96 = 2016 and H_Real is
        ' CInt(95 + 2016/95) = 116.
        If W_real < desktopW Then
            W_real = desktopW
        Else
            H_Real = CInt(CInt(background_size) + (W_real / CInt(background_size)))
        End If

        ' The first draw is blurred with the whole band into a glow, then the sharp text is drawn
        ' 5 pixels to its left on top. Titles are wrapped in single quotes, which is why
        ' apostrophes are replaced with backticks.
        image_convert("-size " & W_real & "x" & H_Real & " xc:" & background_color & " -font " & font_name & " -pointsize " & font_size & " -draw " & ControlChars.Quote &
                      "text 25," & text_baseline_1 & " '" & Titre_filtre & "'" & ControlChars.Quote &
                      " -channel RGBA -blur 0x6 -fill " & font_color1 & " -stroke " & font_color2 &
                      " -draw " & ControlChars.Quote & "text 20," & text_baseline_2 & " '" & Titre_filtre & "'" & ControlChars.Quote & " " & ControlChars.Quote & Fond_filtre & ControlChars.Quote)
        ' A band wider than the screen is scaled down into Fond_filtre_2. When W_real equals
        ' desktopW exactly, the height is still raised but the file is used as is.
        If W_real > desktopW Then
            Image_resize_dim(Fond_filtre, desktopW, H_Real, Fond_filtre_2)
        Else
            Fond_filtre_2 = Fond_filtre
        End If

        ' Dividing alpha by background_opacity makes the band see-through; with 2, an opaque pixel
        ' ends up half transparent.
        image_convert(ControlChars.Quote & Fond_filtre_2 & ControlChars.Quote & " -channel Alpha -evaluate Divide " & background_opacity & " " & ControlChars.Quote & Fond_filtre & ControlChars.Quote)
    End Sub

    ''' <summary>
    ''' Builds a band one screen wide and background_size tall with the same glow-and-text drawing,
    ''' writes the transparent version to Fond_filtre_2, and repoints Fond_filtre to it.
    ''' </summary>
    Public Sub create_image_title_std(ByVal Titre_filtre As String)
        Titre_filtre = Replace(Titre_filtre, "_", " ")
        Titre_filtre = Replace(Titre_filtre, ".", " ")
        Titre_filtre = Replace(Titre_filtre, "'", "`")
        image_convert("-size " & desktopW & "x" & background_size & " xc:" & background_color & " -font " & font_name & " -pointsize " & font_size & " -draw " & ControlChars.Quote &
                      "text 25," & text_baseline_1 & " '" & Titre_filtre & "'" & ControlChars.Quote &
                      " -channel RGBA -blur 0x6 -fill " & font_color1 & " -stroke " & font_color2 &
                      " -draw " & ControlChars.Quote & "text 20," & text_baseline_2 & " '" & Titre_filtre & "'" & ControlChars.Quote & " " & ControlChars.Quote & Fond_filtre & ControlChars.Quote)
        image_convert(ControlChars.Quote & Fond_filtre & ControlChars.Quote & " -channel Alpha -evaluate Divide " & background_opacity & " " & ControlChars.Quote & Fond_filtre_2 & ControlChars.Quote)
        Fond_filtre = Fond_filtre_2
    End Sub

    ''' <summary>
    ''' Wallpaper_Filtre needs Masque_def and the title paths to be set beforehand.
    ''' </summary>
    Public Sub Wallpaper_Filtre(ByVal Source_path As String, ByVal Destination_path As String, ByVal image_source As String)
        Try
            desktopW = Screen.PrimaryScreen.Bounds.Width
            desktopH = Screen.PrimaryScreen.Bounds.Height
            'Creation masque
            If File.Exists(Repertoire_utilisateur & "MASK_special.jpg") Then
            Else
                If File.Exists(Repertoire_application & "mask.jpg") Then
                    'Nouveau masque
                    Resize_Image(Repertoire_application & "mask.jpg", desktopW & "x" & desktopH, Repertoire_utilisateur & "MASK_special.jpg")
                Else
                    'Masque ImageMagick
                    Masque_Special(desktopW, desktopH)
                End If
            End If

            ' Param_title_ini must come first, because create_image_title_std reads the style
            ' fields it fills.
            If b_FileName = True Then
                Param_title_ini(Choice_Title)
                create_image_title_std(Path.GetFileNameWithoutExtension(image_source))

                ' The source picture is centred over Masque_def into the destination, then the
                ' title band is laid over that result at the bottom-left corner.
                image_composite(ControlChars.Quote & Source_path & ControlChars.Quote & " " & ControlChars.Quote & Masque_def & ControlChars.Quote & " -gravity center " & ControlChars.Quote & Destination_path & ControlChars.Quote)
                image_composite(ControlChars.Quote & Fond_filtre & ControlChars.Quote & " -gravity SouthWest " & ControlChars.Quote & Destination_path & ControlChars.Quote & " " & ControlChars.Quote & Destination_path & ControlChars.Quote)
            Else
                image_composite(ControlChars.Quote & Source_path & ControlChars.Quote & " " & ControlChars.Quote & Masque_def & ControlChars.Quote & " -gravity center " & ControlChars.Quote & Destination_path & ControlChars.Quote)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Module
