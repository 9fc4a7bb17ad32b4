' Client-side SOAP proxy calls that turn enable and disable requests into document/literal wrapped
' messages over HTTP and read each reply back as a ResponseApiServices. Most operations have up to
' four members. A synchronous Function blocks on Invoke and casts the first result. An Async
' overload without state forwards Nothing as userState. A second Async overload stores a
' completion delegate in a per-operation field and calls InvokeAsync. When the exchange ends, the
' matching On...OperationCompleted handler repackages the framework's InvokeCompletedEventArgs
' into an operation-specific event. The base class finds serialization metadata by the synchronous
' method's name, so each operation string must match that method exactly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts the group call without blocking the caller. userState comes back unchanged as
        ''' UserState in the completion event, and CancelAsync uses it to find a pending call. Give
        ''' each concurrent call its own object if it may need cancelling.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The callback delegate is created only on the first asynchronous call and then kept
            ' in the field. Every later call of this operation reuses that same instance instead
            ' of allocating a new one.
            If (Me.apiDisable_acla_company_groupOperationCompleted Is Nothing) Then
                Me.apiDisable_acla_company_groupOperationCompleted = AddressOf Me.OnapiDisable_acla_company_groupOperationCompleted
            End If
            ' InvokeAsync reads the metadata of the synchronous method named by the string. The
            ' array must therefore list the arguments in that method's parameter order, including
            ' the Specified flags. A swapped pair such as id_grp and id_grpSpecified would be sent
            ' under the wrong elements.
            Me.InvokeAsync("apiDisable_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiDisable_acla_company_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous exchange ends, whether it succeeded, failed or was cancelled.
        ''' The cast below depends on the base class passing InvokeCompletedEventArgs as arg.
        ''' </summary>
        Private Sub OnapiDisable_acla_company_groupOperationCompleted(ByVal arg As Object)
            ' Checks the hidden backing field of the event. With no subscriber attached, the reply
            ' and any error are dropped without notice.
            If (Not (Me.apiDisable_acla_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are copied into the event arguments rather than thrown. A
                ' failed call is only noticed by subscribers that check them before reading the
                ' result.
                RaiseEvent apiDisable_acla_company_groupCompleted(Me, New apiDisable_acla_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Binds this method to the service operation of the same name. The request and reply are
        ''' wrapped in an element named after the operation, inside the given namespace, and written
        ''' as literal XML. Parameters marked XmlIgnore are presence switches for the serializer,
        ''' not data. Each array entry is written as its own item element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_acla_company_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_acla_company_user(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Invoke blocks until the reply is read. If the service answers with a SOAP fault, it
            ' throws instead of returning. Example: id_azienda 12 with id_aziendaSpecified True
            ' and cod_azienda 0 with cod_aziendaSpecified False sends an id_azienda element
            ' holding 12 and no cod_azienda element at all.
            Dim results() As Object = Me.Invoke("apiDisable_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' results holds the reply's return value first, taken from the element named result.
            ' If that element is absent, the cast gives Nothing rather than throwing.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Overload for callers that don't need state. Its completion event reports Nothing as
        ''' UserState, so several calls made this way can't be told apart there.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Delegates to the full overload so delegate setup and dispatch live in one place.
            Me.apiDisable_acla_company_userAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of the company-user call. It takes the same arguments as the
        ''' synchronous function, plus userState for matching the completion event to this call.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The delegate is cached after the first call so that all calls of this operation
            ' share one callback.
            If (Me.apiDisable_acla_company_userOperationCompleted Is Nothing) Then
                Me.apiDisable_acla_company_userOperationCompleted = AddressOf Me.OnapiDisable_acla_company_userOperationCompleted
            End If
            ' The argument order must match apiDisable_acla_company_user, because InvokeAsync
            ' serializes by that method's parameter list. For example, two menu ids {3, 7} go out
            ' as two item children of lst_id_item_menu.
            Me.InvokeAsync("apiDisable_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiDisable_acla_company_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous company-user call. It is reached through the
        ''' delegate cached in apiDisable_acla_company_userOperationCompleted.
        ''' </summary>
        Private Sub OnapiDisable_acla_company_userOperationCompleted(ByVal arg As Object)
            ' With no handler attached to apiDisable_acla_company_userCompleted, nothing is raised
            ' and the outcome is lost.
            If (Not (Me.apiDisable_acla_company_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. Subscribers see
                ' exactly what the base class observed, including exceptions from transport or
                ' faults.
                RaiseEvent apiDisable_acla_company_userCompleted(Me, New apiDisable_acla_company_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Portal-level group call. Unlike the company variants, it carries no id_azienda or
        ''' cod_azienda, only the group given by id_grp and sigla_grp together with the two menu
        ''' lists.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_acla_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_acla_portal_group(ByVal id_proc As Integer, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Six values in parameter order. id_grpSpecified False keeps the id_grp element out of
            ' the request, whatever its numeric value.
            Dim results() As Object = Me.Invoke("apiDisable_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            ' The first result is the deserialized result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Stateless entry point that forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiDisable_acla_portal_groupAsync(id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState lets the caller match the completion event to this particular request when
        ''' several portal-group calls are in flight.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Lazily binds the completion handler once and keeps it in the field for all later
            ' calls of this operation.
            If (Me.apiDisable_acla_portal_groupOperationCompleted Is Nothing) Then
                Me.apiDisable_acla_portal_groupOperationCompleted = AddressOf Me.OnapiDisable_acla_portal_groupOperationCompleted
            End If
            ' The operation string and array order must agree with apiDisable_acla_portal_group.
            ' InvokeAsync serializes against that method's signature and attributes.
            Me.InvokeAsync("apiDisable_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiDisable_acla_portal_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous portal-group call.
        ''' </summary>
        Private Sub OnapiDisable_acla_portal_groupOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when nobody has subscribed to it.
            If (Not (Me.apiDisable_acla_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures arrive here through Error, not as thrown exceptions.
                RaiseEvent apiDisable_acla_portal_groupCompleted(Me, New apiDisable_acla_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Portal-level user call. The user is given by id_user, guarded by id_userSpecified, and
        ''' by login_name, alongside the menu id and menu code lists.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_acla_portal_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_acla_portal_user(ByVal id_proc As Integer, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Example: id_user 0 with id_userSpecified True still sends an id_user element with
            ' value 0. The flag, not the value, decides whether the element appears.
            Dim results() As Object = Me.Invoke("apiDisable_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' A fault from the service never reaches this line, because Invoke has already thrown.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Overload without state. It passes Nothing on to the full asynchronous version.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiDisable_acla_portal_userAsync(id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the portal-user call on the base class's asynchronous path and returns at once.
        ''' </summary>
        Public Overloads Sub apiDisable_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Created once per proxy instance. The field keeps the delegate for every later
            ' asynchronous portal-user call.
            If (Me.apiDisable_acla_portal_userOperationCompleted Is Nothing) Then
                Me.apiDisable_acla_portal_userOperationCompleted = AddressOf Me.OnapiDisable_acla_portal_userOperationCompleted
            End If
            ' The array mirrors apiDisable_acla_portal_user's parameters in order, since
            ' InvokeAsync serializes against that method.
            Me.InvokeAsync("apiDisable_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiDisable_acla_portal_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous portal-user call.
        ''' </summary>
        Private Sub OnapiDisable_acla_portal_userOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the completed call's reply and any error are discarded here.
            If (Not (Me.apiDisable_acla_portal_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in the operation-specific event arguments so subscribers can
                ' read them.
                RaiseEvent apiDisable_acla_portal_userCompleted(Me, New apiDisable_acla_portal_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Company-level call with no menu lists and no id_proc. The company is given by id_azienda
        ''' and cod_azienda, each with its own presence flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_company(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Four values in parameter order. Example: cod_azienda 250 with cod_aziendaSpecified
            ' True and id_aziendaSpecified False sends only the cod_azienda element.
            Dim results() As Object = Me.Invoke("apiDisable_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' Casts the element named result to ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Stateless overload that forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub apiDisable_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            Me.apiDisable_companyAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous company call. userState comes back in the completion event and is the key
        ''' for cancelling this call.
        ''' </summary>
        Public Overloads Sub apiDisable_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' Binds the completion delegate on first use only.
            If (Me.apiDisable_companyOperationCompleted Is Nothing) Then
                Me.apiDisable_companyOperationCompleted = AddressOf Me.OnapiDisable_companyOperationCompleted
            End If
            ' The string must name apiDisable_company so InvokeAsync picks up its SOAP and XML
            ' attributes.
            Me.InvokeAsync("apiDisable_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiDisable_companyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous company call.
        ''' </summary>
        Private Sub OnapiDisable_companyOperationCompleted(ByVal arg As Object)
            ' The event is raised only when at least one handler is attached.
            If (Not (Me.apiDisable_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true when the call was cancelled through its userState, and Error
                ' is set when it failed.
                RaiseEvent apiDisable_companyCompleted(Me, New apiDisable_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' User call that carries both user and company identifiers. Each integer has a presence
        ''' flag, while login_name is a plain string with no flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_user(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Seven values. Their order must follow the declared parameters, which here put the
            ' user fields before the company fields.
            Dim results() As Object = Me.Invoke("apiDisable_user", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' Returns the deserialized result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with no userState.
        ''' </summary>
        Public Overloads Sub apiDisable_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            Me.apiDisable_userAsync(id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous user call with the same seven arguments as the synchronous form, plus
        ''' userState.
        ''' </summary>
        Public Overloads Sub apiDisable_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' The delegate is created once and then reused for every asynchronous user call.
            If (Me.apiDisable_userOperationCompleted Is Nothing) Then
                Me.apiDisable_userOperationCompleted = AddressOf Me.OnapiDisable_userOperationCompleted
            End If
            ' The argument order must match apiDisable_user, whose signature drives serialization
            ' for this asynchronous request.
            Me.InvokeAsync("apiDisable_user", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiDisable_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous user call.
        ''' </summary>
        Private Sub OnapiDisable_userOperationCompleted(ByVal arg As Object)
            ' Nothing happens when the completion event has no subscribers.
            If (Not (Me.apiDisable_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply, error, cancel state and caller state all pass through to subscribers
                ' unchanged.
                RaiseEvent apiDisable_userCompleted(Me, New apiDisable_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Company-level menu call. It has the same shape as the company-group and company-user
        ''' calls, but without the group or user fields: id_proc, the two company identifiers and
        ''' the two menu lists.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_acla_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_acla_company(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Seven values in parameter order. Example: menu codes {"A", "B"} go out as two item
            ' elements under lst_code_item_menu.
            Dim results() As Object = Me.Invoke("apiEnable_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu})
            ' The cast result is whatever the service put in its result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Stateless overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiEnable_acla_companyAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous company-menu call. userState identifies this request in the completion
        ''' event and for cancellation.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Caches the completion delegate after the first call.
            If (Me.apiEnable_acla_companyOperationCompleted Is Nothing) Then
                Me.apiEnable_acla_companyOperationCompleted = AddressOf Me.OnapiEnable_acla_companyOperationCompleted
            End If
            ' The operation name and argument order must agree with apiEnable_acla_company.
            Me.InvokeAsync("apiEnable_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu}, Me.apiEnable_acla_companyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous company-menu call.
        ''' </summary>
        Private Sub OnapiEnable_acla_companyOperationCompleted(ByVal arg As Object)
            ' Drops the outcome when the event has no subscribers.
            If (Not (Me.apiEnable_acla_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures and cancellation are reported in the event arguments, not thrown.
                RaiseEvent apiEnable_acla_companyCompleted(Me, New apiEnable_acla_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Combines company, group and menu fields into one message. The three integer identifiers
        ''' each travel with a Specified flag that decides whether their element is written.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_acla_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_acla_company_group(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Ten values, ordered as the parameters are declared.
            Dim results() As Object = Me.Invoke("apiEnable_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            ' Returns the deserialized result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Overload without state that forwards Nothing.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiEnable_acla_company_groupAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous company-group call. It returns at once, and the outcome comes through
        ''' apiEnable_acla_company_groupCompleted.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Stores the handler delegate only once for this proxy instance.
            If (Me.apiEnable_acla_company_groupOperationCompleted Is Nothing) Then
                Me.apiEnable_acla_company_groupOperationCompleted = AddressOf Me.OnapiEnable_acla_company_groupOperationCompleted
            End If
            ' The base class serializes against apiEnable_acla_company_group, so this string and
            ' array order must follow that method.
            Me.InvokeAsync("apiEnable_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiEnable_acla_company_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous company-group call.
        ''' </summary>
        Private Sub OnapiEnable_acla_company_groupOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.apiEnable_acla_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes through the reply, error, cancel state and caller state as received.
                RaiseEvent apiEnable_acla_company_groupCompleted(Me, New apiEnable_acla_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Combines company, user and menu fields. It has the same ten-parameter layout as the
        ''' company-group call, with id_user and login_name in place of the group fields.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_acla_company_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_acla_company_user(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Ten values in declared order. id_userSpecified False leaves id_user out while
            ' login_name is still sent.
            Dim results() As Object = Me.Invoke("apiEnable_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' Returns the cast result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiEnable_acla_company_userAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous company-user call. userState is how the caller recognizes this request when
        ''' the completion event fires.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The completion delegate is created on the first call and reused afterwards.
            If (Me.apiEnable_acla_company_userOperationCompleted Is Nothing) Then
                Me.apiEnable_acla_company_userOperationCompleted = AddressOf Me.OnapiEnable_acla_company_userOperationCompleted
            End If
            ' The argument order must match apiEnable_acla_company_user for serialization to line
            ' up.
            Me.InvokeAsync("apiEnable_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiEnable_acla_company_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous company-user call.
        ''' </summary>
        Private Sub OnapiEnable_acla_company_userOperationCompleted(ByVal arg As Object)
            ' The event is raised only when subscribed.
            If (Not (Me.apiEnable_acla_company_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors reach subscribers through the event arguments, not as exceptions here.
                RaiseEvent apiEnable_acla_company_userCompleted(Me, New apiEnable_acla_company_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Portal-level group call with the same six-parameter layout as its disable counterpart.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_acla_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_acla_portal_group(ByVal id_proc As Integer, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Six values in parameter order. The Specified flag controls whether id_grp is
            ' written.
            Dim results() As Object = Me.Invoke("apiEnable_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            ' Returns the deserialized result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Stateless overload that forwards Nothing.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiEnable_acla_portal_groupAsync(id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous portal-group call. The outcome is delivered through
        ''' apiEnable_acla_portal_groupCompleted.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The delegate is created once and kept in the field.
            If (Me.apiEnable_acla_portal_groupOperationCompleted Is Nothing) Then
                Me.apiEnable_acla_portal_groupOperationCompleted = AddressOf Me.OnapiEnable_acla_portal_groupOperationCompleted
            End If
            ' The string and argument order must follow apiEnable_acla_portal_group.
            Me.InvokeAsync("apiEnable_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiEnable_acla_portal_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous portal-group call.
        ''' </summary>
        Private Sub OnapiEnable_acla_portal_groupOperationCompleted(ByVal arg As Object)
            ' Without subscribers, the reply is discarded.
            If (Not (Me.apiEnable_acla_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the outcome into the operation-specific event arguments.
                RaiseEvent apiEnable_acla_portal_groupCompleted(Me, New apiEnable_acla_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Portal-level user call: id_proc, the user identifiers and the two menu lists.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_acla_portal_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_acla_portal_user(ByVal id_proc As Integer, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Six values. As elsewhere, the Boolean decides whether id_user is serialized at all.
            Dim results() As Object = Me.Invoke("apiEnable_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' Returns the deserialized result element.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Overload without state that forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            Me.apiEnable_acla_portal_userAsync(id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous portal-user call. It relies on
        ''' OnapiEnable_acla_portal_userOperationCompleted, which is bound into the delegate field
        ''' below.
        ''' </summary>
        Public Overloads Sub apiEnable_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As Global.System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Builds the delegate only on the first call.
            If (Me.apiEnable_acla_portal_userOperationCompleted Is Nothing) Then
                Me.apiEnable_acla_portal_userOperationCompleted = AddressOf Me.OnapiEnable_acla_portal_userOperationCompleted
            End If
            ' InvokeAsync serializes against apiEnable_acla_portal_user's signature, so names and
            ' order must match it.
            Me.InvokeAsync("apiEnable_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiEnable_acla_portal_userOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
