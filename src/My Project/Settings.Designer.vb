Namespace My

    ' The plug-in's application settings (Settings.settings); the host's .config sets them.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ' The archive viewer that frmcoldview starts.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property ColdStarter() As String
            Get
                Return CType(Me("ColdStarter"), String)
            End Get
        End Property

        ' The folder where an Office document is written before it is opened.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property Temppath() As String
            Get
                Return CType(Me("Temppath"), String)
            End Get
        End Property

        ' The document database on SQL Server.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property Connectionstring() As String
            Get
                Return CType(Me("Connectionstring"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
