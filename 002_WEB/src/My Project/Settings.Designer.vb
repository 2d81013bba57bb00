Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.vendor-auth.example/hos/Ninsho_Kenje.aspx")> _
        Public ReadOnly Property NinshoKenjeURL() As String
            Get
                Return CType(Me("NinshoKenjeURL"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WEB認証.My.MySettings
            Get
                Return Global.WEB認証.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
