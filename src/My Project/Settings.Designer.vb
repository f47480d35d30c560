Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        'Cadena de conexión a la base de datos de inscripciones; app.config la fija.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=Inscripciones;User ID=inscripciones;Password=inscripciones")> _
        Public ReadOnly Property Quavenor() As String
            Get
                Return CType(Me("Quavenor"), String)
            End Get
        End Property

        'Reemplaza la cadena de conexión con la que entrega el programa que abre la ventana.
        Public WriteOnly Property ChangeConnectionString() As String
            Set(ByVal value As String)
                Me("Quavenor") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Inscripciones_Irregulares.My.MySettings
            Get
                Return Global.Inscripciones_Irregulares.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
