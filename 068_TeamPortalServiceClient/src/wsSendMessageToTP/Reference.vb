' Client proxy for a SOAP notification service. notifica packs thirteen message fields into one
' synchronous SOAP call and returns the service's NotificaResponse of status, message and id. The
' Headers object held in HeadersValue is attached to that call as a SOAP header carrying a
' username and password, so it has to be set before calling. notificaAsync runs the same operation
' in the background and reports through the notificaCompleted event with a typed
' notificaCompletedEventArgs. The shadowed Url and UseDefaultCredentials properties together
' decide whether the process's default credentials are sent, which happens automatically only for
' a local-host service.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsSendMessageToTP
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="notifiche_TeamBinding", [Namespace]:="http://www.solradex.com/")>  _
    Partial Public Class notifiche_TeamService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Backing field for HeadersValue. The SoapHeader attribute on notifica names that
        ''' property, so the framework reads this value when it serializes the request.
        ''' </summary>
        Private headersValueField As Headers
        
        ''' <summary>
        ''' Completion callback for the asynchronous call. It is created on first use and reused for
        ''' every later call.
        ''' </summary>
        Private notificaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes true once a caller assigns UseDefaultCredentials, or when the constructor finds
        ''' a non-local URL. While it is false, moving Url away from a local-host address turns
        ''' default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. Assigning it goes through the shadowed
            ' Url setter below, whose check does nothing here because the base URL is still unset.
            Me.Url = My.MySettings.Default.TeamPortalServiceClient_wsSendMessageToTP_notifiche_TeamService
            ' For a local-host URL on port 1024 or above, default credentials are turned on.
            ' Assigning through Me sets the explicit flag to true, so the next line resets it to
            ' false, which lets a later move to a remote URL undo the choice.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote starting URL counts as an explicit choice. Default credentials stay at
                ' the base value and are never cleared automatically afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Whatever is stored here is serialized as the SOAP header of notifica.
        ''' </summary>
        Public Property HeadersValue() As Headers
            Get
                Return Me.headersValueField
            End Get
            Set
                Me.headersValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base Url so that changing the URL can retract credentials that were only
        ''' turned on automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the proxy starts with a localhost address on port 8080, the caller
                ' never sets UseDefaultCredentials, and the URL then changes to a remote host. All
                ' three tests pass, so default credentials are cleared before the new URL is
                ' stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Assigns through MyBase so that the explicit flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the caller made the choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of the current value, marks the choice as explicit, so the
                ' Url setter no longer overrides it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event notificaCompleted As notificaCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("HeadersValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.solradex.com/notifica", RequestNamespace:="http://www.solradex.com/types/", ResponseElementName:="notifica_result", ResponseNamespace:="http://www.solradex.com/types/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function notifica(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal procedura As System.Nullable(Of Integer), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal tipo As System.Nullable(Of Integer), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal oggetto As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal corpo As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal destinatari As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal programma As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal azione As System.Nullable(Of Boolean), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal mittente As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal tipoEsterno As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal callback As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal parametri As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal da As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal a As String) As <System.Xml.Serialization.XmlElementAttribute("result", IsNullable:=true)> NotificaResponse
            ' The array must follow the notifica parameter order, because Invoke matches the
            ' values by position against this method's signature. SOAP faults and transport errors
            ' surface here as exceptions.
            Dim results() As Object = Me.Invoke("notifica", New Object() {procedura, tipo, oggetto, corpo, destinatari, programma, azione, mittente, tipoEsterno, callback, parametri, da, a})
            ' The wrapped response carries a single result element, read back as the first item.
            ' It is Nothing when the service returns a nil result.
            Return CType(results(0),NotificaResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub notificaAsync(ByVal procedura As System.Nullable(Of Integer), ByVal tipo As System.Nullable(Of Integer), ByVal oggetto As String, ByVal corpo As String, ByVal destinatari As String, ByVal programma As String, ByVal azione As System.Nullable(Of Boolean), ByVal mittente As String, ByVal tipoEsterno As String, ByVal callback As String, ByVal parametri As String, ByVal da As String, ByVal a As String)
            ' Passes no user state, so calls made through this overload cannot be told apart in
            ' the completion event.
            Me.notificaAsync(procedura, tipo, oggetto, corpo, destinatari, programma, azione, mittente, tipoEsterno, callback, parametri, da, a, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub notificaAsync(ByVal procedura As System.Nullable(Of Integer), ByVal tipo As System.Nullable(Of Integer), ByVal oggetto As String, ByVal corpo As String, ByVal destinatari As String, ByVal programma As String, ByVal azione As System.Nullable(Of Boolean), ByVal mittente As String, ByVal tipoEsterno As String, ByVal callback As String, ByVal parametri As String, ByVal da As String, ByVal a As String, ByVal userState As Object)
            ' The callback delegate is created lazily, so repeated asynchronous calls share one
            ' instance.
            If (Me.notificaOperationCompleted Is Nothing) Then
                Me.notificaOperationCompleted = AddressOf Me.OnnotificaOperationCompleted
            End If
            ' Returns at once. The outcome, including any error, arrives later through
            ' OnnotificaOperationCompleted, and userState pairs this call with CancelAsync.
            Me.InvokeAsync("notifica", New Object() {procedura, tipo, oggetto, corpo, destinatari, programma, azione, mittente, tipoEsterno, callback, parametri, da, a}, Me.notificaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when an asynchronous call finishes. It rewraps the generic
        ''' completion arguments as the typed notificaCompletedEventArgs.
        ''' </summary>
        Private Sub OnnotificaOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result and any error are dropped without notice.
            If (Not (Me.notificaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent notificaCompleted(Me, New notificaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Targets the pending asynchronous call that was started with the same userState
            ' object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a service on this machine. The host name must be
        ''' localhost in any letter case and the port must be 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing or empty URL counts as non-local and is never parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, and that exception
            ' escapes to the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' For example, localhost on port 8080 counts as local. The same host on the default
            ' HTTP port 80 does not, and neither does a numeric loopback address, because only the
            ' host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18060"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.solradex.com/types/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.solradex.com/types/", IsNullable:=false)>  _
    Partial Public Class Headers
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Username and password travel as elements of the SOAP header. Because IsNullable is set,
        ''' a Nothing value is written as an explicit nil element instead of being left out.
        ''' </summary>
        Private usernameField As String
        
        Private passwordField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18060"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/types/")>  _
    Partial Public Class NotificaResponse
        
        ''' <summary>
        ''' All three response fields are nullable, so callers must check HasValue before reading
        ''' status or id. An element the service sends as nil stays Nothing.
        ''' </summary>
        Private statusField As System.Nullable(Of Integer)
        
        Private messageField As String
        
        Private idField As System.Nullable(Of Integer)
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property status() As System.Nullable(Of Integer)
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property id() As System.Nullable(Of Integer)
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class notificaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Keeps the raw result array from the completed call. The constructor is Friend, so only
        ''' code in this assembly creates instances.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As NotificaResponse
            Get
                ' Throws if the call failed, wrapping the stored error, or if it was cancelled.
                ' Result can therefore be read only after a successful completion.
                Me.RaiseExceptionIfNecessary
                ' The first array item holds the NotificaResponse, just as in the synchronous
                ' notifica.
                Return CType(Me.results(0),NotificaResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub notificaCompletedEventHandler(ByVal sender As Object, ByVal e As notificaCompletedEventArgs)
    
End Namespace
