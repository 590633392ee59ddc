Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Seconds the heading check waits for a page.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("10")> _
        Public Property Timeout() As Integer
            Get
                Return CType(Me("Timeout"), Integer)
            End Get
            Set(value As Integer)
                Me("Timeout") = value
            End Set
        End Property

        ''' <summary>
        ''' The search address up to q=; GetGoogle appends the encoded keyword.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.google.com/search?hl=ja&lr=lang_ja&ie=utf-8&oe=utf-8&num=15&q=")> _
        Public ReadOnly Property SearchURL() As String
            Get
                Return CType(Me("SearchURL"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.MidashiChecker.My.MySettings
            Get
                Return Global.MidashiChecker.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
