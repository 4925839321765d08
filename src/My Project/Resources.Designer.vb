Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZapDropbox.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ' Tray icon while idle.
        Friend ReadOnly Property ZapDropbox() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ZapDropbox"), System.Drawing.Icon)
            End Get
        End Property

        ' Tray icon while a wallpaper is being built.
        Friend ReadOnly Property ZapDropbox_2() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ZapDropbox_2"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
