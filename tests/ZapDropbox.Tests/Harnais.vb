''' <summary>
''' The test exe's start: ZapDropbox as My.Application runs it. With the argument "quitter", Quit
''' is clicked in the tray menu as soon as the first wallpaper's ImageMagick steps are queued.
''' </summary>
Module Harnais
    <STAThread()>
    Sub Main(ByVal args As String())
        If args.Length > 0 AndAlso args(0) = "quitter" Then
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   If nb_imagemagick > 0 Then Form3.QuitterToolStripMenuItem2.PerformClick()
                               End Sub
            t.Start()
        End If
        My.Application.Run(args)
    End Sub
End Module
