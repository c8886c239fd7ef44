''' <summary>
''' Pruebas del servicio firma.asmx en marcha (./start.sh), llamado con la clase cliente samcore
''' </summary>
Public Class PruebasFirma

    ''' <summary>
    ''' Every test uses this fixed payload, and verification hashes the same bytes the service
    ''' signed.
    ''' </summary>
    Dim t_by_datos() As Byte = {1, 2, 3, 4, 5}

    ''' <summary>
    ''' Verifica la firma en Base64 con la llave del usuario guardada en el almacen de llaves
    ''' </summary>
    Private Function f_bol_verificar(ByVal p_str_firma As String, ByVal p_int_usuario As Integer, ByVal p_by_datos() As Byte) As Boolean
        Dim l_obj_llave As New CspParameters()
        ' This is the same container name FirmaRsa builds. If the container is absent, the
        ' provider creates a new key, and verification then fails.
        l_obj_llave.KeyContainerName = "firma_" & p_int_usuario
        Using l_obj_rsa As New RSACryptoServiceProvider(l_obj_llave)
            ' VerifyData hashes the data with SHA-256 and checks it against the decoded signature.
            ' It returns false on mismatch.
            Return l_obj_rsa.VerifyData(p_by_datos, "SHA256", Convert.FromBase64String(p_str_firma))
        End Using
    End Function

    ''' <summary>
    ''' Llama al servicio de forma asincrona y devuelve los datos del evento Completed
    ''' </summary>
    Private Function f_obj_firmarAsync(ByVal p_str_usuario As String) As Task(Of firma.f_str_firmarObjetoCompletedEventArgs)
        Dim l_obj_cliente As New firma.samcore()
        ' Turns the event-based call into an awaitable Task. The handler completes it with the
        ' event args, including any error.
        Dim l_obj_fin As New TaskCompletionSource(Of firma.f_str_firmarObjetoCompletedEventArgs)()
        AddHandler l_obj_cliente.f_str_firmarObjetoCompleted, Sub(s, e) l_obj_fin.SetResult(e)
        l_obj_cliente.f_str_firmarObjetoAsync(t_by_datos, "documentos", 1, p_str_usuario)
        Return l_obj_fin.Task
    End Function

    <Fact>
    Public Sub FirmaConLaLlaveDelUsuario()
        Dim l_obj_cliente As New firma.samcore()
        ' The user goes to the service as the string "7" and is verified locally as the number 7.
        Dim l_str_firma As String = l_obj_cliente.f_str_firmarObjeto(t_by_datos, "documentos", 1, "7")
        Assert.True(f_bol_verificar(l_str_firma, 7, t_by_datos))
        Assert.False(f_bol_verificar(l_str_firma, 7, {9}))
        ' PKCS#1 v1.5 signing is deterministic, so the same bytes and key give identical output.
        Assert.Equal(l_str_firma, l_obj_cliente.f_str_firmarObjeto(t_by_datos, "documentos", 1, "7"))
        ' Another user means another container and key, and therefore a different signature.
        Assert.NotEqual(l_str_firma, l_obj_cliente.f_str_firmarObjeto(t_by_datos, "documentos", 1, "8"))
    End Sub

    ''' <summary>
    ''' The timeout stops the test if Completed never fires.
    ''' </summary>
    <Fact(Timeout:=60000)>
    Public Async Function FirmaAsincronaDevuelveLaFirma() As Task
        Dim l_obj_args = Await f_obj_firmarAsync("7")
        Assert.True(f_bol_verificar(l_obj_args.Result, 7, t_by_datos))
    End Function

    <Fact(Timeout:=60000)>
    Public Async Function ErroresSonRechazados() As Task
        Assert.Throws(Of SoapException)(Function() New firma.samcore().f_str_firmarObjeto(t_by_datos, "documentos", 1, "abc"))
        Dim l_obj_args = Await f_obj_firmarAsync("")
        ' On the async path, the service error is kept in the args. Reading Result throws
        ' TargetInvocationException wrapping the SoapException.
        Assert.IsType(Of SoapException)(Assert.Throws(Of Reflection.TargetInvocationException)(Function() l_obj_args.Result).InnerException)
        ' The factory knows only "01", so "02" fails locally without calling the service.
        Assert.Throws(Of ArgumentException)(Function() Global.samcore.FabricaFirmas.f_obj_obtenerFirma("02", 7))
    End Function

End Class
