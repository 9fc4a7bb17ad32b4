' Client-side proxy for a SOAP web service: each remote operation gets a blocking method, a pair
' of asynchronous overloads, and a private completion callback. The blocking method sends its
' arguments in one request and returns the first result, cast to a response type. The asynchronous
' path goes from the public overload to InvokeAsync on the SoapHttpClientProtocol base, then to
' the callback, which turns the base's InvokeCompletedEventArgs into an operation-specific event.
' Each operation keeps its own lazily created callback delegate and its own event, so operations
' share nothing here beyond what the base class holds, such as its Url. Integer and Boolean
' arguments mostly travel as a value plus a Boolean flag that decides whether the value is written
' into the request at all.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Short overload that passes Nothing as userState to the full overload. The completed
        ''' event therefore reports UserState as Nothing, and a caller cannot tell two pending calls
        ''' of this operation apart by their state.
        ''' </summary>
        Public Overloads Sub apiGet_id_procs_usable_as_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean)
            Me.apiGet_id_procs_usable_as_start_pageAsync(id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each Specified flag travels beside its value. With the flag False, the matching value is
        ''' left out of the request. For example, id_company = 0 with id_companySpecified False
        ''' sends no company id, while the same 0 with the flag True sends an explicit 0. login_name
        ''' has no flag and goes into the argument array exactly as given.
        ''' </summary>
        Public Overloads Sub apiGet_id_procs_usable_as_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal userState As Object)
            ' The completion delegate is built on first use and then kept in a field, so later
            ' calls of this operation reuse one delegate instead of creating a new one each time.
            If (Me.apiGet_id_procs_usable_as_start_pageOperationCompleted Is Nothing) Then
                Me.apiGet_id_procs_usable_as_start_pageOperationCompleted = AddressOf Me.OnapiGet_id_procs_usable_as_start_pageOperationCompleted
            End If
            ' InvokeAsync finds the operation by this name string among the client's
            ' SOAP-attributed methods. The string and the array order must therefore match that
            ' method's parameter list exactly; swapping two entries would put values into the
            ' wrong request elements. The call returns at once, and the reply arrives later
            ' through the callback.
            Me.InvokeAsync("apiGet_id_procs_usable_as_start_page", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified}, Me.apiGet_id_procs_usable_as_start_pageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class finishes the request. arg is the base's
        ''' InvokeCompletedEventArgs, and this method repackages its results, error, cancel flag and
        ''' user state into this operation's own event arguments.
        ''' </summary>
        Private Sub OnapiGet_id_procs_usable_as_start_pageOperationCompleted(ByVal arg As Object)
            ' The event's backing field is Nothing while no handler is attached. In that case the
            ' reply, including any error, is discarded without notice.
            If (Not (Me.apiGet_id_procs_usable_as_start_pageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Nothing is thrown from here. A failed or cancelled call still raises the event,
                ' with Error or Cancelled set, so handlers check those before using a result.
                RaiseEvent apiGet_id_procs_usable_as_start_pageCompleted(Me, New apiGet_id_procs_usable_as_start_pageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call. Invoke serializes the arguments, sends the request and waits for the
        ''' reply. A SOAP fault from the server surfaces as a SoapException thrown by Invoke, not as
        ''' a returned value. item_id and item_code each carry their own flag, so either one, both
        ''' or neither can be sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_item_info", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_item_info(ByVal item_id As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal item_idSpecified As Boolean, ByVal item_code As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal item_codeSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The flags sit in the array even though they are marked XmlIgnore. The serializer
            ' reads them only to decide whether to emit item_id and item_code, never as elements
            ' of their own.
            Dim results() As Object = Me.Invoke("apiGet_item_info", New Object() {item_id, item_idSpecified, item_code, item_codeSpecified})
            ' Invoke puts the return value first in its result array, so index 0 is the response.
            ' The CType throws an InvalidCastException if the reply holds another type.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState, which is what the completed event later hands back in
        ''' UserState.
        ''' </summary>
        Public Overloads Sub apiGet_item_infoAsync(ByVal item_id As Integer, ByVal item_idSpecified As Boolean, ByVal item_code As Integer, ByVal item_codeSpecified As Boolean)
            Me.apiGet_item_infoAsync(item_id, item_idSpecified, item_code, item_codeSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back unchanged in the completed event. This lets a caller match
        ''' replies to requests when several item lookups are pending, and it is also the token the
        ''' base class's CancelAsync takes to cancel this particular call.
        ''' </summary>
        Public Overloads Sub apiGet_item_infoAsync(ByVal item_id As Integer, ByVal item_idSpecified As Boolean, ByVal item_code As Integer, ByVal item_codeSpecified As Boolean, ByVal userState As Object)
            If (Me.apiGet_item_infoOperationCompleted Is Nothing) Then
                Me.apiGet_item_infoOperationCompleted = AddressOf Me.OnapiGet_item_infoOperationCompleted
            End If
            ' The value-then-flag pairs must stay in this order to line up with the parameters of
            ' the blocking apiGet_item_info.
            Me.InvokeAsync("apiGet_item_info", New Object() {item_id, item_idSpecified, item_code, item_codeSpecified}, Me.apiGet_item_infoOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_item_infoOperationCompleted(ByVal arg As Object)
            ' Without a handler the item reply is dropped. A caller that starts
            ' apiGet_item_infoAsync must attach to apiGet_item_infoCompleted first, or it never
            ' sees the result.
            If (Not (Me.apiGet_item_infoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_item_infoCompleted(Me, New apiGet_item_infoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Paged listing that returns ResponseGetApiServices, like the other page_len and page
        ''' operations here. The Boolean enabled also needs its flag. For example, enabled = False
        ''' with enabledSpecified True sends an explicit false, while enabledSpecified False sends
        ''' nothing for enabled, even though its value is the same False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_portal_companies", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_portal_companies(ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' page_len and page are written only when their flags are True. A caller that sets
            ' page = 2 but leaves pageSpecified False sends no page number at all.
            Dim results() As Object = Me.Invoke("apiGet_portal_companies", New Object() {enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' The reply is cast to ResponseGetApiServices here, unlike the single-item operations,
            ' which use ResponseApiServices.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        ''' <summary>
        ''' Short form: the six paging and filter arguments pass straight through, and userState
        ''' becomes Nothing.
        ''' </summary>
        Public Overloads Sub apiGet_portal_companiesAsync(ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            Me.apiGet_portal_companiesAsync(enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument order enabled, page_len, page, each followed by its flag, mirrors the
        ''' blocking method's signature. That order is required because InvokeAsync maps array
        ''' positions onto those parameters.
        ''' </summary>
        Public Overloads Sub apiGet_portal_companiesAsync(ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Same lazy creation as the other operations: the delegate for apiGet_portal_companies
            ' is made once and then reused by every later async call on this instance.
            If (Me.apiGet_portal_companiesOperationCompleted Is Nothing) Then
                Me.apiGet_portal_companiesOperationCompleted = AddressOf Me.OnapiGet_portal_companiesOperationCompleted
            End If
            Me.InvokeAsync("apiGet_portal_companies", New Object() {enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_portal_companiesOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_portal_companiesOperationCompleted(ByVal arg As Object)
            ' The event is raised on the context the base class captured when InvokeAsync started,
            ' not necessarily on the thread that finished the network request.
            If (Not (Me.apiGet_portal_companiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_portal_companiesCompleted(Me, New apiGet_portal_companiesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sigla_group is a String with no flag, so it goes into the request beside id_group
        ''' whatever id_groupSpecified says. Both group values can therefore reach the server in one
        ''' request, and it is the caller's choice which to fill.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_portal_group_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_portal_group_users(ByVal id_group As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_groupSpecified As Boolean, ByVal sigla_group As String, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' The seven entries alternate value and flag except for sigla_group, which has no
            ' flag. Adding a flag for it would mean changing this array, the signature and both
            ' async overloads together.
            Dim results() As Object = Me.Invoke("apiGet_portal_group_users", New Object() {id_group, id_groupSpecified, sigla_group, page_len, page_lenSpecified, page, pageSpecified})
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        Public Overloads Sub apiGet_portal_group_usersAsync(ByVal id_group As Integer, ByVal id_groupSpecified As Boolean, ByVal sigla_group As String, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with a Nothing userState; pagination arguments are not altered or checked
            ' on the client side.
            Me.apiGet_portal_group_usersAsync(id_group, id_groupSpecified, sigla_group, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_portal_group_usersAsync(ByVal id_group As Integer, ByVal id_groupSpecified As Boolean, ByVal sigla_group As String, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' The group-users delegate is built once per client instance, on the first async call,
            ' and reused after that.
            If (Me.apiGet_portal_group_usersOperationCompleted Is Nothing) Then
                Me.apiGet_portal_group_usersOperationCompleted = AddressOf Me.OnapiGet_portal_group_usersOperationCompleted
            End If
            ' Same array as the blocking call, in the same order. The two must be kept in step
            ' whenever either changes.
            Me.InvokeAsync("apiGet_portal_group_users", New Object() {id_group, id_groupSpecified, sigla_group, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_portal_group_usersOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_portal_group_usersOperationCompleted(ByVal arg As Object)
            ' With no handler on apiGet_portal_group_usersCompleted, the paged reply is thrown
            ' away.
            If (Not (Me.apiGet_portal_group_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_portal_group_usersCompleted(Me, New apiGet_portal_group_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only paging arguments are taken. With both flags False, the wrapped request element
        ''' carries no child elements, much as apiGet_reverse_proxy_conf sends none.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_portal_groups", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_portal_groups(ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Four entries: page_len, its flag, page and its flag. The flags decide which of the
            ' two integers are serialized.
            Dim results() As Object = Me.Invoke("apiGet_portal_groups", New Object() {page_len, page_lenSpecified, page, pageSpecified})
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        ''' <summary>
        ''' Short overload: four paging arguments and a Nothing userState.
        ''' </summary>
        Public Overloads Sub apiGet_portal_groupsAsync(ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            Me.apiGet_portal_groupsAsync(page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_portal_groupsAsync(ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' apiGet_portal_groupsOperationCompleted holds the callback after the first async
            ' call, so the check fails on every later one.
            If (Me.apiGet_portal_groupsOperationCompleted Is Nothing) Then
                Me.apiGet_portal_groupsOperationCompleted = AddressOf Me.OnapiGet_portal_groupsOperationCompleted
            End If
            Me.InvokeAsync("apiGet_portal_groups", New Object() {page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_portal_groupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_portal_groupsOperationCompleted(ByVal arg As Object)
            ' The cast to InvokeCompletedEventArgs relies on the base class always passing that
            ' type to the callback for InvokeAsync calls.
            If (Not (Me.apiGet_portal_groupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_portal_groupsCompleted(Me, New apiGet_portal_groupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument set and order as apiGet_portal_companies; only the operation name differs.
        ''' The enabled flag trap applies here too: leaving enabledSpecified False drops enabled
        ''' even when it is True.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_portal_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_portal_users(ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' The name string must match the one in the SoapDocumentMethodAttribute above, which
            ' Invoke uses to find the request and response namespaces.
            Dim results() As Object = Me.Invoke("apiGet_portal_users", New Object() {enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        Public Overloads Sub apiGet_portal_usersAsync(ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with Nothing as userState.
            Me.apiGet_portal_usersAsync(enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_portal_usersAsync(ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Per-operation delegate field, created lazily so that clients that never use the
            ' async form never build it.
            If (Me.apiGet_portal_usersOperationCompleted Is Nothing) Then
                Me.apiGet_portal_usersOperationCompleted = AddressOf Me.OnapiGet_portal_usersOperationCompleted
            End If
            Me.InvokeAsync("apiGet_portal_users", New Object() {enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_portal_usersOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_portal_usersOperationCompleted(ByVal arg As Object)
            ' Handlers attached after the request finished do not receive this reply; only
            ' handlers present when the callback runs are invoked.
            If (Not (Me.apiGet_portal_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_portal_usersCompleted(Me, New apiGet_portal_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No parameters and no flags. The reply is a single ResponseApiServices, not a paged
        ''' ResponseGetApiServices.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_reverse_proxy_conf", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_reverse_proxy_conf() As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' New Object(-1) {} is a zero-length array, since an upper bound of -1 gives no
            ' elements. This matches an operation whose request has no child elements.
            Dim results() As Object = Me.Invoke("apiGet_reverse_proxy_conf", New Object(-1) {})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_reverse_proxy_confAsync()
            ' The only argument is userState, passed as Nothing.
            Me.apiGet_reverse_proxy_confAsync(Nothing)
        End Sub
        
        Public Overloads Sub apiGet_reverse_proxy_confAsync(ByVal userState As Object)
            If (Me.apiGet_reverse_proxy_confOperationCompleted Is Nothing) Then
                Me.apiGet_reverse_proxy_confOperationCompleted = AddressOf Me.OnapiGet_reverse_proxy_confOperationCompleted
            End If
            ' Also uses an empty argument array. Only userState distinguishes one pending call of
            ' this operation from another.
            Me.InvokeAsync("apiGet_reverse_proxy_conf", New Object(-1) {}, Me.apiGet_reverse_proxy_confOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_reverse_proxy_confOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the reply is dropped, as with every other operation.
            If (Not (Me.apiGet_reverse_proxy_confCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_reverse_proxy_confCompleted(Me, New apiGet_reverse_proxy_confCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A False id_userSpecified and no login_name send a request with no user at all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_user_info", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_user_info(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, Optional ByVal login_name As String = Nothing) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' login_name is Optional on the blocking call only, and the async overloads require
            ' it. For example, apiGet_user_info(5, True) compiles here, but its async form needs
            ' Nothing written out as the third argument.
            Dim results() As Object = Me.Invoke("apiGet_user_info", New Object() {id_user, id_userSpecified, login_name})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_user_infoAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String)
            ' Forwards with Nothing as userState; unlike the blocking method, login_name has no
            ' default here.
            Me.apiGet_user_infoAsync(id_user, id_userSpecified, login_name, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_user_infoAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal userState As Object)
            ' Creates the apiGet_user_info callback once and stores it for reuse.
            If (Me.apiGet_user_infoOperationCompleted Is Nothing) Then
                Me.apiGet_user_infoOperationCompleted = AddressOf Me.OnapiGet_user_infoOperationCompleted
            End If
            ' Three entries: id_user, its flag and login_name. The string is never guarded by a
            ' flag.
            Me.InvokeAsync("apiGet_user_info", New Object() {id_user, id_userSpecified, login_name}, Me.apiGet_user_infoOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_user_infoOperationCompleted(ByVal arg As Object)
            ' Errors from the user lookup reach handlers through Error in the event arguments,
            ' never as an exception from this method.
            If (Not (Me.apiGet_user_infoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_user_infoCompleted(Me, New apiGet_user_infoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The company is selected by id_company or cod_company. Each flag must be True for its value
        ''' to be sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_user_info_for_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_user_info_for_company(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' For example, id_company = 12 with id_companySpecified True and cod_companySpecified
            ' False sends only the id 12. Setting both flags True sends both values in the same
            ' request.
            Dim results() As Object = Me.Invoke("apiGet_user_info_for_company", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified})
            ' Returns ResponseApiServices, the single-item response type, even though a company as
            ' well as a user can be named.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_user_info_for_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean)
            ' Passes the seven user and company arguments through unchanged, with a Nothing
            ' userState.
            Me.apiGet_user_info_for_companyAsync(id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same value-then-flag layout as the blocking method. login_name again sits between the
        ''' user pair and the company pairs without a flag.
        ''' </summary>
        Public Overloads Sub apiGet_user_info_for_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal userState As Object)
            If (Me.apiGet_user_info_for_companyOperationCompleted Is Nothing) Then
                Me.apiGet_user_info_for_companyOperationCompleted = AddressOf Me.OnapiGet_user_info_for_companyOperationCompleted
            End If
            ' The seven-entry order must match apiGet_user_info_for_company's signature, or values
            ' land in the wrong elements.
            Me.InvokeAsync("apiGet_user_info_for_company", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified}, Me.apiGet_user_info_for_companyOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_user_info_for_companyOperationCompleted(ByVal arg As Object)
            If (Not (Me.apiGet_user_info_for_companyCompletedEvent) Is Nothing) Then
                ' Builds the specific event arguments from the four generic parts, preserving the
                ' order results, error, cancelled, user state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_user_info_for_companyCompleted(Me, New apiGet_user_info_for_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' id_proc has no Specified flag, unlike the other integers of this call, so it is always
        ''' sent. A default 0 therefore goes out as an explicit 0 rather than being omitted.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_user_menu_items", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_user_menu_items(ByVal id_proc As Integer, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' id_proc comes first and stands alone. The user and company entries after it follow
            ' the same layout as apiGet_user_info_for_company.
            Dim results() As Object = Me.Invoke("apiGet_user_menu_items", New Object() {id_proc, id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_user_menu_itemsAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean)
            ' Eight arguments forward unchanged, with userState set to Nothing.
            Me.apiGet_user_menu_itemsAsync(id_proc, id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_user_menu_itemsAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal userState As Object)
            If (Me.apiGet_user_menu_itemsOperationCompleted Is Nothing) Then
                ' Lazily built callback for apiGet_user_menu_items, reused by every later async
                ' call on this instance.
                Me.apiGet_user_menu_itemsOperationCompleted = AddressOf Me.OnapiGet_user_menu_itemsOperationCompleted
            End If
            ' The array begins with id_proc, matching the blocking method's first parameter.
            ' Reordering it would shift every entry after it.
            Me.InvokeAsync("apiGet_user_menu_items", New Object() {id_proc, id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified}, Me.apiGet_user_menu_itemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_user_menu_itemsOperationCompleted(ByVal arg As Object)
            ' No handler means the menu items reply is dropped.
            If (Not (Me.apiGet_user_menu_itemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_user_menu_itemsCompleted(Me, New apiGet_user_menu_itemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same user arguments as apiGet_user_info, but login_name is required here
        ''' rather than Optional.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_user_preferences", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_user_preferences(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' id_user is sent only if id_userSpecified is True, while login_name is always in the
            ' array.
            Dim results() As Object = Me.Invoke("apiGet_user_preferences", New Object() {id_user, id_userSpecified, login_name})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_user_preferencesAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String)
            ' Forwards with a Nothing userState.
            Me.apiGet_user_preferencesAsync(id_user, id_userSpecified, login_name, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_user_preferencesAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal userState As Object)
            If (Me.apiGet_user_preferencesOperationCompleted Is Nothing) Then
                Me.apiGet_user_preferencesOperationCompleted = AddressOf Me.OnapiGet_user_preferencesOperationCompleted
            End If
            ' Three entries in the same order as the blocking call.
            Me.InvokeAsync("apiGet_user_preferences", New Object() {id_user, id_userSpecified, login_name}, Me.apiGet_user_preferencesOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_user_preferencesOperationCompleted(ByVal arg As Object)
            ' Raised only when a handler is attached at completion time.
            If (Not (Me.apiGet_user_preferencesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiGet_user_preferencesCompleted(Me, New apiGet_user_preferencesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same seven user and company arguments, in the same order, as
        ''' apiGet_user_info_for_company. A caller can fill both operations from one set of values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_user_session_xml", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_user_session_xml(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The reply is cast to ResponseApiServices. Any XML in it comes back as whatever that
            ' type holds; nothing here parses it.
            Dim results() As Object = Me.Invoke("apiGet_user_session_xml", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiGet_user_session_xmlAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean)
            ' Short form with a Nothing userState.
            Me.apiGet_user_session_xmlAsync(id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiGet_user_session_xmlAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal userState As Object)
            ' Lazily created delegate, stored so that repeated session requests share one
            ' callback.
            If (Me.apiGet_user_session_xmlOperationCompleted Is Nothing) Then
                Me.apiGet_user_session_xmlOperationCompleted = AddressOf Me.OnapiGet_user_session_xmlOperationCompleted
            End If
            Me.InvokeAsync("apiGet_user_session_xml", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified}, Me.apiGet_user_session_xmlOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiGet_user_session_xmlOperationCompleted(ByVal arg As Object)
            If (Not (Me.apiGet_user_session_xmlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled and Error are forwarded as given, so a cancelled session request still
                ' raises this event.
                RaiseEvent apiGet_user_session_xmlCompleted(Me, New apiGet_user_session_xmlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Write operation that takes four selectors, each with its own flag: id_anag, id_company,
        ''' cod_company and id_proc. A False flag leaves that selector out. For example, sending
        ''' id_proc = 7 and id_company = 3 with only those two flags True omits id_anag and
        ''' cod_company.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiJoin_proc_to_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiJoin_proc_to_company(ByVal id_anag As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_procSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Eight entries, each a value followed by its flag, in the signature's order.
            Dim results() As Object = Me.Invoke("apiJoin_proc_to_company", New Object() {id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified})
            ' Even this write operation returns a ResponseApiServices, read from index 0 like the
            ' lookups.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub apiJoin_proc_to_companyAsync(ByVal id_anag As Integer, ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean)
            ' Forwards the eight arguments with a Nothing userState.
            Me.apiJoin_proc_to_companyAsync(id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified, Nothing)
        End Sub
        
        Public Overloads Sub apiJoin_proc_to_companyAsync(ByVal id_anag As Integer, ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal userState As Object)
            ' Creates the join callback on first use and keeps it for later calls.
            If (Me.apiJoin_proc_to_companyOperationCompleted Is Nothing) Then
                Me.apiJoin_proc_to_companyOperationCompleted = AddressOf Me.OnapiJoin_proc_to_companyOperationCompleted
            End If
            ' Because the call returns at once, a caller learns whether the join succeeded only
            ' from the completed event's Error and result.
            Me.InvokeAsync("apiJoin_proc_to_company", New Object() {id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified}, Me.apiJoin_proc_to_companyOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiJoin_proc_to_companyOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome of the join, including any error, is never
            ' reported.
            If (Not (Me.apiJoin_proc_to_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiJoin_proc_to_companyCompleted(Me, New apiJoin_proc_to_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
