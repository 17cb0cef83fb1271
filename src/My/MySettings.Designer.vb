Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        'The OT web service's address; a host program's .config can set another.
        <ApplicationScopedSetting(), SpecialSetting(SpecialSetting.WebServiceUrl), DefaultSettingValue("http://localhost:8731/OTWebService.asmx")> _
        Public ReadOnly Property PluginCheck_com_solvara_www_OTWebService() As String
            Get
                Return CType(Me("PluginCheck_com_solvara_www_OTWebService"), String)
            End Get
        End Property
    End Class
End Namespace
