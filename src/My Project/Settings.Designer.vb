Namespace My

    ''' <summary>
    ''' Configuracion de la aplicacion
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As New MySettings()

        ''' <summary>
        ''' Direccion del servicio web de firma que llama la clase cliente samcore
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSetting(), _
         Global.System.Configuration.DefaultSettingValue("http://localhost:8080/firma.asmx")> _
        Public ReadOnly Property AppCodeWCF_firma_samcore() As String
            Get
                Return Me("AppCodeWCF_firma_samcore")
            End Get
        End Property

    End Class

End Namespace
