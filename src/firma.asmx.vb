Imports System.Web.Services
Imports samcore

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<WebService(Description:="firma", Name:="samcore", [Namespace]:="http://samm.com/")> _
Public Class firma
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Assigned on every call to f_str_firmarObjeto and read only there.
    ''' </summary>
    Dim t_obj_firmas As Global.samcore.IFirmas

    ''' <summary>
    ''' Genera en el objeto de negocio la firma a los archivos correspondientes
    ''' </summary>
    <WebMethod()>
    Public Function f_str_firmarObjeto(ByVal p_by_adjuntos() As Byte, _
                                       ByVal p_str_tabla As String, _
                                       ByVal p_int_idObjeto As Integer, _
                                       ByVal p_int_usuario As String) As String

        Dim l_str_resp As String = ""
        ' The user arrives as a string and CInt converts it, so a non-numeric value throws before
        ' any signing; the fixed code "01" is passed to the factory with it.
        t_obj_firmas = FabricaFirmas.f_obj_obtenerFirma("01", CInt(p_int_usuario))
        ' Arguments are reordered for the factory object (id, table, then attachments); the empty
        ' strings and False fill its other parameters, and its string is returned unchanged to the
        ' SOAP caller.
        l_str_resp = t_obj_firmas.f_str_firmarObjeto(p_int_idObjeto, p_str_tabla, "", p_by_adjuntos, False, "", "")
        Return l_str_resp


    End Function

End Class
