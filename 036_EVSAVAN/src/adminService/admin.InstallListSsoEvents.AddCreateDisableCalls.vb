' Wraps a SOAP admin service as a client proxy, offering each remote operation in three forms: a
' blocking call through Invoke, a pair of asynchronous starters, and a private callback. The
' asynchronous form creates its completion delegate on first use, caches it in a per-instance
' field, and passes it to InvokeAsync together with the same ordered argument array as the
' blocking call. When the call finishes, the callback wraps the InvokeCompletedEventArgs into that
' operation's own event args and raises its Completed event. A handler must be attached to that
' event before the call completes; otherwise the callback finds no subscriber and the outcome,
' including any error, is discarded.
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
        
        '''<remarks/>
        Public Event installPortal_update_readyCompleted As installPortal_update_readyCompletedEventHandler
        
        '''<remarks/>
        Public Event installPortal_update_uploadedCompleted As installPortal_update_uploadedCompletedEventHandler
        
        '''<remarks/>
        Public Event licensesInstall_licensesCompleted As licensesInstall_licensesCompletedEventHandler
        
        '''<remarks/>
        Public Event list_companiesCompleted As list_companiesCompletedEventHandler
        
        '''<remarks/>
        Public Event list_company_branchesCompleted As list_company_branchesCompletedEventHandler
        
        '''<remarks/>
        Public Event list_company_groupsCompleted As list_company_groupsCompletedEventHandler
        
        '''<remarks/>
        Public Event list_company_officesCompleted As list_company_officesCompletedEventHandler
        
        '''<remarks/>
        Public Event list_portal_groupsCompleted As list_portal_groupsCompletedEventHandler
        
        '''<remarks/>
        Public Event list_usersCompleted As list_usersCompletedEventHandler
        
        '''<remarks/>
        Public Event ssoCreate_tokenCompleted As ssoCreate_tokenCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiAdd_user_to_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiAdd_user_to_company(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The array must follow the SOAP parameter order exactly, because Invoke maps values
            ' by position. Each XmlIgnore'd Specified flag is never written as an element itself;
            ' under the XmlSerializer Specified convention it decides whether its value is sent.
            ' For example, id_azienda=0 with id_aziendaSpecified=False omits id_azienda from the
            ' request instead of sending 0.
            Dim results() As Object = Me.Invoke("apiAdd_user_to_company", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' Invoke returns the deserialized return and out values with the return value first.
            ' SOAP faults and transport failures are thrown from Invoke, so this cast runs only on
            ' a parsed response.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiAdd_user_to_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            ' Passes Nothing as userState, so a handler sees UserState = Nothing and cannot tell
            ' overlapping calls of this operation apart; use the overload that takes a state
            ' object to do that.
            Me.apiAdd_user_to_companyAsync(id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiAdd_user_to_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' The callback delegate is built only on the first asynchronous call and then kept in
            ' the field, so later calls on this proxy reuse the same SendOrPostCallback instance.
            If (Me.apiAdd_user_to_companyOperationCompleted Is Nothing) Then
                Me.apiAdd_user_to_companyOperationCompleted = AddressOf Me.OnapiAdd_user_to_companyOperationCompleted
            End If
            ' Returns at once. The argument array matches the blocking call's order, and userState
            ' comes back unchanged in the completion args. Following the event-based async
            ' pattern, the callback is posted through the synchronization context captured at
            ' start, so UI handlers run on the calling thread.
            Me.InvokeAsync("apiAdd_user_to_company", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiAdd_user_to_companyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because SendOrPostCallback passes its state untyped; it is always the
        ''' InvokeCompletedEventArgs that InvokeAsync hands to its callback.
        ''' </summary>
        Private Sub OnapiAdd_user_to_companyOperationCompleted(ByVal arg As Object)
            ' The Event-suffixed field is the backing delegate Visual Basic creates for the event;
            ' it is Nothing while no handler is attached. In that case no args object is built,
            ' and the result is dropped.
            If (Not (Me.apiAdd_user_to_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failure or cancellation reaches the caller only through the Error and
                ' Cancelled values forwarded here; the asynchronous starter never throws for a
                ' remote fault.
                RaiseEvent apiAdd_user_to_companyCompleted(Me, New apiAdd_user_to_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiCreate_anag", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiCreate_anag(ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The whole request is the single data object, with no key or Specified flags, so
            ' anything the server needs to identify the new record must travel inside data.
            Dim results() As Object = Me.Invoke("apiCreate_anag", New Object() {data})
            ' Same result handling as the other blocking calls: element zero of the Invoke output
            ' cast to ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiCreate_anagAsync(ByVal data As DataObject)
            ' Convenience overload that forwards with a Nothing state object. Completions of
            ' overlapping calls are then indistinguishable in the handler.
            Me.apiCreate_anagAsync(data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiCreate_anagAsync(ByVal data As DataObject, ByVal userState As Object)
            ' Lazy, once-per-instance binding of the completion callback. Clearing the field is
            ' not needed between calls, since the same delegate serves every call of this
            ' operation.
            If (Me.apiCreate_anagOperationCompleted Is Nothing) Then
                Me.apiCreate_anagOperationCompleted = AddressOf Me.OnapiCreate_anagOperationCompleted
            End If
            ' Starts the request without blocking; exceptions from the remote side are deferred to
            ' the completion callback instead of being thrown here.
            Me.InvokeAsync("apiCreate_anag", New Object() {data}, Me.apiCreate_anagOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiCreate_anagOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to apiCreate_anagCompleted, the completed call leaves no trace,
            ' including any error it carried.
            If (Not (Me.apiCreate_anagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Repackages the generic completion data as operation-specific args. Results,
                ' Error, Cancelled and UserState are passed in that order to the args constructor.
                RaiseEvent apiCreate_anagCompleted(Me, New apiCreate_anagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiCreate_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiCreate_company(ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Same single-argument shape as apiCreate_anag, but sent under the apiCreate_company
            ' SOAP action, so the server tells the two apart only by operation name.
            Dim results() As Object = Me.Invoke("apiCreate_company", New Object() {data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiCreate_companyAsync(ByVal data As DataObject)
            ' Forwards with no user state; see the state-taking overload for the actual dispatch.
            Me.apiCreate_companyAsync(data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiCreate_companyAsync(ByVal data As DataObject, ByVal userState As Object)
            ' The completion delegate for this operation is distinct from the others' fields, so
            ' each operation raises only its own event.
            If (Me.apiCreate_companyOperationCompleted Is Nothing) Then
                Me.apiCreate_companyOperationCompleted = AddressOf Me.OnapiCreate_companyOperationCompleted
            End If
            ' The argument array holds just data, matching the blocking call, so both paths send
            ' an identical request body.
            Me.InvokeAsync("apiCreate_company", New Object() {data}, Me.apiCreate_companyOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiCreate_companyOperationCompleted(ByVal arg As Object)
            ' Checks the apiCreate_companyCompleted backing field; no handler means no args object
            ' and no event.
            If (Not (Me.apiCreate_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive this proxy as sender, so one handler can serve several proxy
                ' instances by inspecting the sender.
                RaiseEvent apiCreate_companyCompleted(Me, New apiCreate_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiCreate_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiCreate_company_group(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The company can be identified by id_azienda, by cod_azienda or both; each is sent
            ' only when its Specified flag is True. For example, cod_azienda=15 with
            ' cod_aziendaSpecified=True and id_aziendaSpecified=False sends only the code, then
            ' sigla_grp and data follow in that order.
            Dim results() As Object = Me.Invoke("apiCreate_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data})
            ' Return value sits at index zero of the Invoke output, cast to the shared response
            ' type.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiCreate_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject)
            ' Forwards all six request values unchanged plus a Nothing state.
            Me.apiCreate_company_groupAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiCreate_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject, ByVal userState As Object)
            ' First asynchronous call of this operation binds
            ' OnapiCreate_company_groupOperationCompleted; later calls skip the assignment.
            If (Me.apiCreate_company_groupOperationCompleted Is Nothing) Then
                Me.apiCreate_company_groupOperationCompleted = AddressOf Me.OnapiCreate_company_groupOperationCompleted
            End If
            ' Flags travel in the array just as in the blocking call, so the Specified convention
            ' applies identically to asynchronous requests.
            Me.InvokeAsync("apiCreate_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data}, Me.apiCreate_company_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiCreate_company_groupOperationCompleted(ByVal arg As Object)
            ' An unsubscribed apiCreate_company_groupCompleted event makes the completion a no-op.
            If (Not (Me.apiCreate_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled and Error are both forwarded, so a handler must check them before
                ' treating the call as successful.
                RaiseEvent apiCreate_company_groupCompleted(Me, New apiCreate_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiCreate_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiCreate_portal_group(ByVal sigla_grp As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The array order sigla_grp then data must match the blocking signature; swapping them
            ' would still compile, because Invoke takes Objects, but would send wrong elements.
            Dim results() As Object = Me.Invoke("apiCreate_portal_group", New Object() {sigla_grp, data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiCreate_portal_groupAsync(ByVal sigla_grp As String, ByVal data As DataObject)
            ' Forwards with no user state.
            Me.apiCreate_portal_groupAsync(sigla_grp, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiCreate_portal_groupAsync(ByVal sigla_grp As String, ByVal data As DataObject, ByVal userState As Object)
            ' Lazy creation of the cached completion delegate for portal-group creation.
            If (Me.apiCreate_portal_groupOperationCompleted Is Nothing) Then
                Me.apiCreate_portal_groupOperationCompleted = AddressOf Me.OnapiCreate_portal_groupOperationCompleted
            End If
            ' Non-blocking start; the outcome arrives only through
            ' apiCreate_portal_groupCompleted.
            Me.InvokeAsync("apiCreate_portal_group", New Object() {sigla_grp, data}, Me.apiCreate_portal_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiCreate_portal_groupOperationCompleted(ByVal arg As Object)
            ' Skips work when no handler listens; the result is then lost.
            If (Not (Me.apiCreate_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in the portal-group args type and raises its event.
                RaiseEvent apiCreate_portal_groupCompleted(Me, New apiCreate_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiCreate_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiCreate_user(ByVal login_name As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' login_name is a reference-type string with no Specified flag, so it goes into the
            ' request as given; data carries the remaining fields.
            Dim results() As Object = Me.Invoke("apiCreate_user", New Object() {login_name, data})
            ' Element zero of the output is the operation's return value.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiCreate_userAsync(ByVal login_name As String, ByVal data As DataObject)
            ' Forwards with a Nothing state object.
            Me.apiCreate_userAsync(login_name, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiCreate_userAsync(ByVal login_name As String, ByVal data As DataObject, ByVal userState As Object)
            ' Binds the completion callback once per proxy instance.
            If (Me.apiCreate_userOperationCompleted Is Nothing) Then
                Me.apiCreate_userOperationCompleted = AddressOf Me.OnapiCreate_userOperationCompleted
            End If
            ' Sends login_name then data, mirroring the blocking call.
            Me.InvokeAsync("apiCreate_user", New Object() {login_name, data}, Me.apiCreate_userOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiCreate_userOperationCompleted(ByVal arg As Object)
            ' No subscriber to apiCreate_userCompleted means the completion is ignored.
            If (Not (Me.apiCreate_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState move unchanged into the user-creation
                ' args.
                RaiseEvent apiCreate_userCompleted(Me, New apiCreate_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_acla_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_acla_company(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Menu items to disable can be given by numeric id, by code or both. Both arrays are
            ' serialized with "item" child elements, and the id array allows Nothing entries.
            ' id_proc has no Specified flag, so it is always sent, even when 0.
            Dim results() As Object = Me.Invoke("apiDisable_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu})
            ' Same result extraction as the other operations.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiDisable_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Forwards both arrays by reference unchanged; changing them before the call completes
            ' can change what is sent.
            Me.apiDisable_acla_companyAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiDisable_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Creates the cached callback for disable calls on first use.
            If (Me.apiDisable_acla_companyOperationCompleted Is Nothing) Then
                Me.apiDisable_acla_companyOperationCompleted = AddressOf Me.OnapiDisable_acla_companyOperationCompleted
            End If
            ' The seven values keep the blocking call's order, so the server sees the same request
            ' either way.
            Me.InvokeAsync("apiDisable_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu}, Me.apiDisable_acla_companyOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiDisable_acla_companyOperationCompleted(ByVal arg As Object)
            ' Nothing is raised unless apiDisable_acla_companyCompleted has a handler.
            If (Not (Me.apiDisable_acla_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures surface only through the forwarded Error value, never as a thrown
                ' exception.
                RaiseEvent apiDisable_acla_companyCompleted(Me, New apiDisable_acla_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiDisable_acla_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiDisable_acla_company_group(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Extends the company disable call with a group selected by id_grp, sent only when
            ' id_grpSpecified is True, or by sigla_grp. For example, id_grpSpecified=False with
            ' sigla_grp="A1" identifies the group by its code alone.
            Dim results() As Object = Me.Invoke("apiDisable_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            ' Element zero of the Invoke output is cast to ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiDisable_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Forwards every value plus a Nothing state to the overload that takes userState,
            ' which then starts the asynchronous request.
            Me.apiDisable_acla_company_groupAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
    End Class
    
End Namespace
