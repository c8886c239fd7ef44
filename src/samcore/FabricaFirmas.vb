Namespace Global.samcore

    ''' <summary>
    ''' Entrega el objeto de firma que corresponde a cada tipo
    ''' </summary>
    Public Class FabricaFirmas

        ''' <summary>
        ''' Obtiene la firma del tipo indicado para el usuario; el tipo "01" firma con la llave RSA del usuario
        ''' </summary>
        Public Shared Function f_obj_obtenerFirma(ByVal p_str_tipo As String, _
                                                  ByVal p_int_usuario As Integer) As IFirmas

            If p_str_tipo = "01" Then Return New FirmaRsa(p_int_usuario)
            Throw New ArgumentException("Tipo de firma no soportado: " & p_str_tipo)

        End Function

    End Class

End Namespace
