Namespace My

    'The application's settings: the address of the SOAP service (app.config, applicationSettings).
    <Global.System.Configuration.SettingsProviderAttribute(GetType(Global.System.Configuration.LocalFileSettingsProvider))> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8123/Service.asmx")> _
        Public ReadOnly Property IxneRen_com_briverel_www_Service() As String
            Get
                Return CType(Me("IxneRen_com_briverel_www_Service"), String)
            End Get
        End Property
    End Class
End Namespace
