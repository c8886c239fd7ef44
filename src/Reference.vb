Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440")>  _
<System.Diagnostics.DebuggerStepThroughAttribute()>  _
<System.ComponentModel.DesignerCategoryAttribute("code")>  _
<System.Web.Services.WebServiceBindingAttribute(Name:="samcoreSoap", [Namespace]:="http://samm.com/")>  _
Partial Public Class samcore
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Holds the completion callback, created on the first asynchronous call and reused by every
    ''' later call, so each InvokeAsync gets the same delegate instance.
    ''' </summary>
    Private f_str_firmarObjetoOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' Records whether the caller chose the credential setting; the Url setter clears default
    ''' credentials only while this is False.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' The endpoint comes from application settings; for a localhost address on port 1024 or
        ' higher, default credentials are switched on but marked as not explicit, so moving later
        ' to a non-local URL switches them off again.
        Me.Url = Global.firma.My.MySettings.Default.AppCodeWCF_firma_samcore
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            Me.UseDefaultCredentials = true
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                MyBase.UseDefaultCredentials = false
            End If
            MyBase.Url = value
        End Set
    End Property
    
    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set
            ' Any assignment here counts as explicit, which stops the Url setter from overriding
            ' the caller's choice afterwards.
            MyBase.UseDefaultCredentials = value
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    '''<remarks/>
    Public Event f_str_firmarObjetoCompleted As f_str_firmarObjetoCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://samm.com/f_str_firmarObjeto", RequestNamespace:="http://samm.com/", ResponseNamespace:="http://samm.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function f_str_firmarObjeto(ByVal p_by_adjuntos As Byte(), ByVal p_str_tabla As String, ByVal p_int_idObjeto As Integer, ByVal p_int_usuario As String) As String
        ' The four arguments are sent in this order as a document/literal wrapped SOAP request;
        ' the reply's first element is the signing result string, and a SOAP fault is raised as an
        ' exception.
        Dim ret As Object() = Me.Invoke("f_str_firmarObjeto", New Object() {p_by_adjuntos, p_str_tabla, p_int_idObjeto, p_int_usuario})
        Return CType(ret(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub f_str_firmarObjetoAsync(ByVal p_by_adjuntos As Byte(), ByVal p_str_tabla As String, ByVal p_int_idObjeto As Integer, ByVal p_int_usuario As String)
        ' Uses Nothing as user state, so the completion event reports a UserState of Nothing.
        Me.f_str_firmarObjetoAsync(p_by_adjuntos, p_str_tabla, p_int_idObjeto, p_int_usuario, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub f_str_firmarObjetoAsync(ByVal p_by_adjuntos As Byte(), ByVal p_str_tabla As String, ByVal p_int_idObjeto As Integer, ByVal p_int_usuario As String, ByVal userState As Object)
        If (Me.f_str_firmarObjetoOperationCompleted Is Nothing) Then
            Me.f_str_firmarObjetoOperationCompleted = AddressOf Me.Onf_str_firmarObjetoOperationCompleted
        End If
        ' Returns at once; when the call ends, the base class passes InvokeCompletedEventArgs to
        ' the stored callback.
        Me.InvokeAsync("f_str_firmarObjeto", New Object() {p_by_adjuntos, p_str_tabla, p_int_idObjeto, p_int_usuario}, Me.f_str_firmarObjetoOperationCompleted, userState)
    End Sub
    
    Private Sub Onf_str_firmarObjetoOperationCompleted(ByVal arg As Object)
        ' The event is raised only when a handler is attached; results, error, cancel flag and
        ' user state are copied into the typed arguments.
        If (Not (Me.f_str_firmarObjetoCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent f_str_firmarObjetoCompleted(Me, New f_str_firmarObjetoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Cancels the pending asynchronous call that was started with the same userState.
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' Decides whether the URL points to a local development server, which drives the
    ''' default-credential handling in the constructor and Url setter.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            ' Nothing or an empty string counts as non-local instead of reaching the Uri
            ' constructor.
            Return false
        End If
        ' A relative or malformed string makes the Uri constructor throw, so such a URL fails
        ' here.
        Dim wsUri As System.Uri = New System.Uri(url)
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440")>  _
Public Delegate Sub f_str_firmarObjetoCompletedEventHandler(ByVal sender As Object, ByVal e As f_str_firmarObjetoCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Partial Class f_str_firmarObjetoCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Keeps the raw response array; only its first element is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Throws if the call failed or was cancelled, so reading Result after an error never
            ' returns a partial value.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class
