Namespace My

    ''' <summary>
    ''' User-scoped settings: the catalogue and selection boxes of frmEncStart, and the folder and
    ''' catalogue of the last Open.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Selection() As String
            Get
                Return CType(Me("Selection"), String)
            End Get
            Set(ByVal value As String)
                Me("Selection") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Catalog() As String
            Get
                Return CType(Me("Catalog"), String)
            End Get
            Set(ByVal value As String)
                Me("Catalog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property PREVDIR() As String
            Get
                Return CType(Me("PREVDIR"), String)
            End Get
            Set(ByVal value As String)
                Me("PREVDIR") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property PREVFIL() As String
            Get
                Return CType(Me("PREVFIL"), String)
            End Get
            Set(ByVal value As String)
                Me("PREVFIL") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.EncView.My.MySettings
            Get
                Return Global.EncView.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
