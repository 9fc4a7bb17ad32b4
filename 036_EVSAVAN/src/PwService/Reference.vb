' Provides a SOAP client for a remote service with three operations, registra_procedura,
' pubblica_procedura and aggiorna_menu_procedura, each callable either blocking or asynchronously
' through pw_TeamService. Every call attaches the Headers object held in HeadersValue as a SOAP
' header, so its username and password must be filled in before calling. Blocking calls pass their
' arguments by position to Invoke and cast the first returned element to ReturnDict or
' ReturnDict2. Asynchronous calls go through InvokeAsync, and a per-operation callback wraps the
' completion data into a typed event args object whose Result rethrows any error. The shadowed Url
' and UseDefaultCredentials properties work together to switch default credentials on for a
' localhost endpoint and off again when the endpoint later moves elsewhere, unless a caller chose
' the setting.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PwService
    
    ''' <summary>
    ''' DebuggerStepThrough keeps the debugger from stepping into these members, and the binding
    ''' attribute ties every operation to the pw_TeamBinding binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="pw_TeamBinding", [Namespace]:="http://www.solradex.com/")>  _
    Public Class pw_TeamService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Header object sent with every operation; the SoapHeader attributes on the three
        ''' operations refer to it by the property name "HeadersValue", so renaming that property
        ''' breaks header serialization.
        ''' </summary>
        Private headersValueField As Headers
        
        ''' <summary>
        ''' Completion delegates are created lazily on the first asynchronous call of each operation
        ''' and reused afterwards; each routes InvokeAsync completion to the matching
        ''' On...OperationCompleted method.
        ''' </summary>
        Private registra_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private pubblica_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private aggiorna_menu_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller set UseDefaultCredentials, or when the constructor saw a non-local
        ''' endpoint; the Url setter reverts default credentials only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings; assigning through Me.Url runs the
            ' shadowing setter below before the localhost rule here is applied.
            Me.Url = Global.EVSAVAN.My.MySettings.Default.EVSAVAN_PwService_pw_TeamService
            ' A localhost endpoint on port 1024 or higher gets the current user's default
            ' credentials, and the flag stays False so a later move to a non-local Url can undo
            ' this automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is set True, which keeps the Url setter from
                ' ever clearing UseDefaultCredentials later.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Setting this is how callers supply the username and password carried in each request's
        ''' SOAP header.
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
        ''' Example: constructed with a localhost URL on port 8080 (default credentials on, flag
        ''' False), then Url set to a remote host: all three conditions hold, so default credentials
        ''' are turned off before the new URL is stored. Because this Shadows the base property, the
        ''' rule runs only when Url is set through a pw_TeamService reference.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The test reads the current base Url before it is replaced, so it has to stay
                ' ahead of the assignment below.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Goes through MyBase so the explicit-choice flag is not set, keeping the
                    ' automatic rule active for any further Url changes.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only so that assignments can be recorded as an explicit
        ''' choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment here, even of the current value, counts as explicit and
                ' permanently disables the automatic reset in the Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event registra_proceduraCompleted As registra_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event pubblica_proceduraCompleted As pubblica_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event aggiorna_menu_proceduraCompleted As aggiorna_menu_proceduraCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("HeadersValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.solradex.com/registra_procedura", RequestNamespace:="http://www.solradex.com/types/", ResponseElementName:="registra_procedura_result", ResponseNamespace:="http://www.solradex.com/types/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function registra_procedura(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ambiente As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal dbname As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal sigla As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal versione As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal descrizione_proc As String) As <System.Xml.Serialization.XmlElementAttribute("result", IsNullable:=true)> ReturnDict
            ' Arguments must follow the order of the service's request elements, because Invoke
            ' serializes them by position and attaches HeadersValue; since each parameter is
            ' marked IsNullable, a Nothing argument is sent as a nil element rather than left out.
            Dim results() As Object = Me.Invoke("registra_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc})
            ' The first element of the response array is the result element; a nil result arrives
            ' as Nothing.
            Return CType(results(0),ReturnDict)
        End Function
        
        '''<remarks/>
        Public Overloads Sub registra_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String)
            ' Passes Nothing as userState, so callers that need to tell overlapping calls apart or
            ' cancel one should use the overload that takes userState.
            Me.registra_proceduraAsync(ambiente, dbname, sigla, versione, descrizione_proc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub registra_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal userState As Object)
            ' The delegate is built once and cached in the field, so repeated calls do not
            ' allocate a new one.
            If (Me.registra_proceduraOperationCompleted Is Nothing) Then
                Me.registra_proceduraOperationCompleted = AddressOf Me.Onregistra_proceduraOperationCompleted
            End If
            ' InvokeAsync returns at once; the callback later receives InvokeCompletedEventArgs,
            ' and userState identifies this call for CancelAsync and in the completion event.
            Me.InvokeAsync("registra_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc}, Me.registra_proceduraOperationCompleted, userState)
        End Sub
        
        Private Sub Onregistra_proceduraOperationCompleted(ByVal arg As Object)
            ' Checks the event's implicit backing field; with no handler attached, the result and
            ' any error are dropped without notice.
            If (Not (Me.registra_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged, so a failure
                ' surfaces only when a handler reads Result or inspects Error.
                RaiseEvent registra_proceduraCompleted(Me, New registra_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("HeadersValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.solradex.com/pubblica_procedura", RequestNamespace:="http://www.solradex.com/types/", ResponseElementName:="pubblica_procedura_result", ResponseNamespace:="http://www.solradex.com/types/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function pubblica_procedura(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ambiente As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal dbname As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal sigla As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal versione As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal descrizione_proc As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal ip_server As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal cmd_startup As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal gruppo As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal desc_gruppo As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal menu As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [mod] As String) As <System.Xml.Serialization.XmlElementAttribute("result", IsNullable:=true)> ReturnDict
            ' Same pattern as registra_procedura, with eleven arguments in this fixed order; [mod]
            ' is bracketed only because Mod is a Visual Basic keyword.
            Dim results() As Object = Me.Invoke("pubblica_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, [mod]})
            Return CType(results(0),ReturnDict)
        End Function
        
        '''<remarks/>
        Public Overloads Sub pubblica_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal ip_server As String, ByVal cmd_startup As String, ByVal gruppo As String, ByVal desc_gruppo As String, ByVal menu As String, ByVal [mod] As String)
            ' Delegates with Nothing as userState, as the other short overloads do.
            Me.pubblica_proceduraAsync(ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, [mod], Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub pubblica_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal ip_server As String, ByVal cmd_startup As String, ByVal gruppo As String, ByVal desc_gruppo As String, ByVal menu As String, ByVal [mod] As String, ByVal userState As Object)
            If (Me.pubblica_proceduraOperationCompleted Is Nothing) Then
                Me.pubblica_proceduraOperationCompleted = AddressOf Me.Onpubblica_proceduraOperationCompleted
            End If
            ' The argument array must keep the same eleven-element order as the blocking call
            ' above.
            Me.InvokeAsync("pubblica_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, [mod]}, Me.pubblica_proceduraOperationCompleted, userState)
        End Sub
        
        Private Sub Onpubblica_proceduraOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to pubblica_proceduraCompleted the outcome is discarded.
            If (Not (Me.pubblica_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent pubblica_proceduraCompleted(Me, New pubblica_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("HeadersValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.solradex.com/aggiorna_menu_procedura", RequestNamespace:="http://www.solradex.com/types/", ResponseElementName:="aggiorna_menu_procedura_result", ResponseNamespace:="http://www.solradex.com/types/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function aggiorna_menu_procedura(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal id_proc As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal menu As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal [mod] As String) As <System.Xml.Serialization.XmlElementAttribute("result", IsNullable:=true)> ReturnDict2
            ' Three arguments; unlike the other two operations the response is read as
            ' ReturnDict2, which has no bp090_id.
            Dim results() As Object = Me.Invoke("aggiorna_menu_procedura", New Object() {id_proc, menu, [mod]})
            Return CType(results(0),ReturnDict2)
        End Function
        
        '''<remarks/>
        Public Overloads Sub aggiorna_menu_proceduraAsync(ByVal id_proc As String, ByVal menu As String, ByVal [mod] As String)
            Me.aggiorna_menu_proceduraAsync(id_proc, menu, [mod], Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub aggiorna_menu_proceduraAsync(ByVal id_proc As String, ByVal menu As String, ByVal [mod] As String, ByVal userState As Object)
            If (Me.aggiorna_menu_proceduraOperationCompleted Is Nothing) Then
                Me.aggiorna_menu_proceduraOperationCompleted = AddressOf Me.Onaggiorna_menu_proceduraOperationCompleted
            End If
            ' Completion goes to Onaggiorna_menu_proceduraOperationCompleted through the cached
            ' delegate.
            Me.InvokeAsync("aggiorna_menu_procedura", New Object() {id_proc, menu, [mod]}, Me.aggiorna_menu_proceduraOperationCompleted, userState)
        End Sub
        
        Private Sub Onaggiorna_menu_proceduraOperationCompleted(ByVal arg As Object)
            If (Not (Me.aggiorna_menu_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args expose the result as ReturnDict2, matching the blocking call.
                RaiseEvent aggiorna_menu_proceduraCompleted(Me, New aggiorna_menu_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows the protected base method to make it public; pending asynchronous calls
            ' started with the same userState are cancelled and their completion events report
            ' Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw, and the exception
            ' propagates out of the proxy constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.solradex.com/types/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.solradex.com/types/", IsNullable:=false)>  _
    Public Class Headers
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Serialized as a header child element; because of IsNullable a Nothing value is written
        ''' as a nil element.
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/types/")>  _
    Public Class ReturnDict2
        
        ''' <summary>
        ''' Nullable so that a nil or missing retcod in the response stays Nothing instead of
        ''' becoming zero.
        ''' </summary>
        Private retcodField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' Left as Nothing when the response carries a nil errcod element.
        ''' </summary>
        Private errcodField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property retcod() As System.Nullable(Of Integer)
            Get
                Return Me.retcodField
            End Get
            Set
                Me.retcodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property errcod() As String
            Get
                Return Me.errcodField
            End Get
            Set
                Me.errcodField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/types/")>  _
    Public Class ReturnDict
        
        ''' <summary>
        ''' Nullable for the same reason as in ReturnDict2: a nil value is kept apart from zero.
        ''' </summary>
        Private retcodField As System.Nullable(Of Integer)
        
        Private errcodField As String
        
        ''' <summary>
        ''' Returned only by registra_procedura and pubblica_procedura; Nothing when the response
        ''' has it nil or omits it.
        ''' </summary>
        Private bp090_idField As System.Nullable(Of Integer)
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property retcod() As System.Nullable(Of Integer)
            Get
                Return Me.retcodField
            End Get
            Set
                Me.retcodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property errcod() As String
            Get
                Return Me.errcodField
            End Get
            Set
                Me.errcodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property bp090_id() As System.Nullable(Of Integer)
            Get
                Return Me.bp090_idField
            End Get
            Set
                Me.bp090_idField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class registra_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response array from the framework; only element zero is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, here the proxy's completion callback, can build
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnDict
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
                ' cancelled, or a TargetInvocationException wrapping Error when it failed, so
                ' handlers should check Cancelled and Error before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnDict)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class pubblica_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnDict
            Get
                ' Reading Result on a failed or cancelled pubblica_procedura call throws rather
                ' than returning Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnDict)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class aggiorna_menu_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnDict2
            Get
                ' Same check as the other args classes; on success element zero is cast to
                ' ReturnDict2.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnDict2)
            End Get
        End Property
    End Class
End Namespace
