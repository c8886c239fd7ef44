Namespace Global.samcore

    ''' <summary>
    ''' Objeto de negocio que firma los archivos de un objeto
    ''' </summary>
    Public Interface IFirmas

        ''' <summary>
        ''' Returns the signature as Base64 text. FabricaFirmas maps type "01" to FirmaRsa, which
        ''' signs the attachment bytes with SHA-256 using the RSA key in container "firma_" followed
        ''' by the user number.
        ''' </summary>
        Function f_str_firmarObjeto(ByVal p_int_idObjeto As Integer, _
                                    ByVal p_str_tabla As String, _
                                    ByVal p_str_campo As String, _
                                    ByVal p_by_adjuntos() As Byte, _
                                    ByVal p_bol_guardar As Boolean, _
                                    ByVal p_str_ruta As String, _
                                    ByVal p_str_clave As String) As String

    End Interface

End Namespace
