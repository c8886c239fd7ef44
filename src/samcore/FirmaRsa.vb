Namespace Global.samcore

    ''' <summary>
    ''' Firma de tipo "01": firma con la llave RSA propia del usuario, guardada en el almacen de llaves
    ''' </summary>
    Public Class FirmaRsa
        Implements IFirmas

        Dim t_int_usuario As Integer

        Public Sub New(ByVal p_int_usuario As Integer)
            t_int_usuario = p_int_usuario
        End Sub

        ''' <summary>
        ''' Firma los adjuntos (SHA-256, PKCS#1 v1.5) y devuelve la firma en Base64
        ''' </summary>
        Public Function f_str_firmarObjeto(ByVal p_int_idObjeto As Integer, _
                                           ByVal p_str_tabla As String, _
                                           ByVal p_str_campo As String, _
                                           ByVal p_by_adjuntos() As Byte, _
                                           ByVal p_bol_guardar As Boolean, _
                                           ByVal p_str_ruta As String, _
                                           ByVal p_str_clave As String) As String Implements IFirmas.f_str_firmarObjeto

            Dim l_obj_llave As New CspParameters()
            l_obj_llave.KeyContainerName = "firma_" & t_int_usuario
            Using l_obj_rsa As New RSACryptoServiceProvider(l_obj_llave)
                Return Convert.ToBase64String(l_obj_rsa.SignData(p_by_adjuntos, "SHA256"))
            End Using

        End Function

    End Class

End Namespace
