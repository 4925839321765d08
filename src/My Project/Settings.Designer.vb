Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' Show the tray balloons (folder changed, error).
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property b_show_notif() As Boolean
            Get
                Return CType(Me("b_show_notif"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("b_show_notif") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ZapDropbox.My.MySettings
            Get
                Return Global.ZapDropbox.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
