' Client-side SOAP proxy operations on the admin class that call a remote admin service to remove
' access entries and groups, detach users and processes from companies, set or clear a user's
' start page, update reverse-proxy configuration, and log in or out. Each operation follows the
' same three-step pattern. A synchronous function packs its arguments, in declared order, into an
' Object array, passes it to the inherited Invoke under the operation name, and casts element 0 of
' the reply. An Async pair forwards a userState to InvokeAsync with a lazily cached callback
' delegate; when the reply arrives, that private callback wraps the outcome in an
' operation-specific EventArgs and raises the matching Completed event. Integer arguments paired
' with a ...Specified Boolean reach the wire only when the flag is True.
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
        Private Sub OnapiRemove_acla_company_groupOperationCompleted(ByVal arg As Object)
            ' The field tested is the hidden backing delegate that Visual Basic creates for the
            ' apiRemove_acla_company_groupCompleted event. It stays Nothing until a handler is
            ' added, so with no listener nothing is allocated or raised.
            If (Not (Me.apiRemove_acla_company_groupCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs boxed as Object, so
                ' the narrowing cast matches what the base class posts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This runs on the synchronization context captured when the call started, such as
                ' a forms UI thread, so handlers can update controls directly. The userState given
                ' to the Async call comes back here unchanged.
                RaiseEvent apiRemove_acla_company_groupCompleted(Me, New apiRemove_acla_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_acla_company_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_acla_company_user(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Keep the array in the exact order of this function's parameters, because Invoke maps
            ' values by position onto the parameter metadata it looks up by operation name. Each
            ' XmlIgnore'd ...Specified flag is never sent itself but decides whether its partner
            ' element appears. Example: id_azienda 0 with id_aziendaSpecified False, plus
            ' cod_azienda 15 with cod_aziendaSpecified True, sends a cod_azienda element of 15 and
            ' no id_azienda element. id_proc has no flag and is always sent.
            Dim results() As Object = Me.Invoke("apiRemove_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' With the wrapped parameter style, the response wrapper's first child is the result
            ' element, so results(0) holds the deserialized ResponseApiServices. A SOAP fault
            ' comes back as an exception thrown from Invoke, not as a returned value.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Passing Nothing as userState leaves no handle for CancelAsync and no way for a
            ' shared Completed handler to tell overlapping calls apart. Use the other overload
            ' when either matters.
            Me.apiRemove_acla_company_userAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_company_userAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The SendOrPostCallback is created on first use and kept in the field, so later calls
            ' reuse one delegate. The check takes no lock, so two threads arriving together may
            ' each store a delegate to the same handler.
            If (Me.apiRemove_acla_company_userOperationCompleted Is Nothing) Then
                Me.apiRemove_acla_company_userOperationCompleted = AddressOf Me.OnapiRemove_acla_company_userOperationCompleted
            End If
            ' This returns at once, and the outcome arrives later through
            ' OnapiRemove_acla_company_userOperationCompleted. The base class tracks pending calls
            ' by userState, so a non-Nothing state still held by an unfinished call is rejected.
            ' Transport and service failures reach the handler in Error instead of being thrown
            ' here.
            Me.InvokeAsync("apiRemove_acla_company_user", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiRemove_acla_company_userOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_acla_company_userOperationCompleted(ByVal arg As Object)
            ' RaiseEvent by itself already ignores an event with no handlers. Testing first only
            ' avoids constructing apiRemove_acla_company_userCompletedEventArgs when nobody is
            ' listening.
            If (Not (Me.apiRemove_acla_company_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The constructor receives four values by position: the reply array (whose entry 0
                ' is the ResponseApiServices on success), the exception if any, the cancel flag,
                ' and the caller's userState.
                RaiseEvent apiRemove_acla_company_userCompleted(Me, New apiRemove_acla_company_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_acla_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_acla_portal_group(ByVal id_proc As Integer, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Here the group is addressed by id_grp, sent only when id_grpSpecified is True, and
            ' by sigla_grp. As a String without a flag, sigla_grp is left out of the request when
            ' it is Nothing. Both menu lists are serialized as arrays whose entries are wrapped in
            ' elements named item.
            Dim results() As Object = Me.Invoke("apiRemove_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            ' The cast expects the reply's result element to map to ResponseApiServices, the same
            ' type the other removal calls return.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Delegates to the full overload with Nothing as the state, so a caller cannot cancel
            ' this particular call.
            Me.apiRemove_acla_portal_groupAsync(id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_portal_groupAsync(ByVal id_proc As Integer, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Same lazy, per-operation delegate caching as the other Async methods. Each operation
            ' keeps its own field, so one operation's callback never handles another operation's
            ' reply.
            If (Me.apiRemove_acla_portal_groupOperationCompleted Is Nothing) Then
                Me.apiRemove_acla_portal_groupOperationCompleted = AddressOf Me.OnapiRemove_acla_portal_groupOperationCompleted
            End If
            ' The argument array must match the one built in apiRemove_acla_portal_group, value
            ' for value and in the same order. Both paths describe the same request through the
            ' same parameter metadata.
            Me.InvokeAsync("apiRemove_acla_portal_group", New Object() {id_proc, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiRemove_acla_portal_groupOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_acla_portal_groupOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the finished call is dropped silently, including any Error it
            ' carried.
            If (Not (Me.apiRemove_acla_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should read Error and Cancelled before using the result, because a
                ' failed or cancelled call still arrives through this same event.
                RaiseEvent apiRemove_acla_portal_groupCompleted(Me, New apiRemove_acla_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_acla_portal_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_acla_portal_user(ByVal id_proc As Integer, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The user is identified by id_user, sent only when id_userSpecified is True, and by
            ' login_name. Example: id_user 42 with the flag True and login_name Nothing sends an
            ' id_user element of 42 and no login_name element. A Nothing menu list omits its
            ' element, while an empty array sends an empty list element.
            Dim results() As Object = Me.Invoke("apiRemove_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu})
            ' Any exception from Invoke, such as a fault or a timeout, propagates to the caller
            ' before this cast is reached.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' This is the convenience form with no state object; it forwards Nothing.
            Me.apiRemove_acla_portal_userAsync(id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_portal_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' The delegate points at OnapiRemove_acla_portal_userOperationCompleted. Pointing it
            ' at another operation's handler would raise the wrong Completed event with mismatched
            ' EventArgs.
            If (Me.apiRemove_acla_portal_userOperationCompleted Is Nothing) Then
                Me.apiRemove_acla_portal_userOperationCompleted = AddressOf Me.OnapiRemove_acla_portal_userOperationCompleted
            End If
            ' Keep the six values in the same order as the synchronous signature, because the base
            ' class binds them by position.
            Me.InvokeAsync("apiRemove_acla_portal_user", New Object() {id_proc, id_user, id_userSpecified, login_name, lst_id_item_menu, lst_code_item_menu}, Me.apiRemove_acla_portal_userOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_acla_portal_userOperationCompleted(ByVal arg As Object)
            ' This checks the backing field of apiRemove_acla_portal_userCompleted, so only that
            ' event's subscribers are notified.
            If (Not (Me.apiRemove_acla_portal_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The userState passed to apiRemove_acla_portal_userAsync travels through the base
                ' class and comes back here as invokeArgs.UserState.
                RaiseEvent apiRemove_acla_portal_userCompleted(Me, New apiRemove_acla_portal_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_company_group(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Unlike the acla calls, this one sends no id_proc and no menu lists. It names a group
            ' by sigla_grp inside a company given by id_azienda and/or cod_azienda, each sent only
            ' when its flag is True. If both flags are False, neither company element goes out and
            ' sigla_grp is the only element sent.
            Dim results() As Object = Me.Invoke("apiRemove_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp})
            ' The reply is read the same way as for every other removal: entry 0 of the wrapped
            ' response.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards Nothing as userState, so the caller cannot cancel this call by state.
            Me.apiRemove_company_groupAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            ' The cached delegate is shared by every later apiRemove_company_groupAsync call on
            ' this proxy instance.
            If (Me.apiRemove_company_groupOperationCompleted Is Nothing) Then
                Me.apiRemove_company_groupOperationCompleted = AddressOf Me.OnapiRemove_company_groupOperationCompleted
            End If
            ' The Specified flags are still passed here even though the Async signature carries no
            ' XmlIgnore attributes. Serialization follows the synchronous method's metadata, which
            ' the base class finds by the operation name.
            Me.InvokeAsync("apiRemove_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp}, Me.apiRemove_company_groupOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_company_groupOperationCompleted(ByVal arg As Object)
            ' With no subscriber to apiRemove_company_groupCompleted, the finished call produces
            ' no visible effect.
            If (Not (Me.apiRemove_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are copied as they are, so a handler sees the same failure
                ' the synchronous call would have thrown.
                RaiseEvent apiRemove_company_groupCompleted(Me, New apiRemove_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_portal_group(ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' This is the smallest removal request. With id_grp 7, id_grpSpecified True and
            ' sigla_grp Nothing, only an id_grp element of 7 is sent. With the flag False and
            ' sigla_grp set, only sigla_grp is sent.
            Dim results() As Object = Me.Invoke("apiRemove_portal_group", New Object() {id_grp, id_grpSpecified, sigla_grp})
            ' The cast assumes the first reply element is a ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_portal_groupAsync(ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards Nothing as the state object.
            Me.apiRemove_portal_groupAsync(id_grp, id_grpSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_portal_groupAsync(ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            ' The delegate is created once per proxy instance and only when first needed.
            If (Me.apiRemove_portal_groupOperationCompleted Is Nothing) Then
                Me.apiRemove_portal_groupOperationCompleted = AddressOf Me.OnapiRemove_portal_groupOperationCompleted
            End If
            ' The three values must line up with id_grp, id_grpSpecified and sigla_grp, in that
            ' order.
            Me.InvokeAsync("apiRemove_portal_group", New Object() {id_grp, id_grpSpecified, sigla_grp}, Me.apiRemove_portal_groupOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_portal_groupOperationCompleted(ByVal arg As Object)
            ' This tests whether apiRemove_portal_groupCompleted has any handler before any
            ' allocation happens.
            If (Not (Me.apiRemove_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The same four completion values are forwarded here as for every other operation
                ' on this proxy.
                RaiseEvent apiRemove_portal_groupCompleted(Me, New apiRemove_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_user_from_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_user_from_company(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The user pair comes before the company pairs here, the reverse of
            ' apiRemove_acla_company_user. An Object array cannot catch two Integer values
            ' swapped, so keep it aligned with the signature whenever parameters change.
            Dim results() As Object = Me.Invoke("apiRemove_user_from_company", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' Entry 0 is the wrapped result element, deserialized as ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_user_from_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            ' This is the no-state overload; it passes Nothing through.
            Me.apiRemove_user_from_companyAsync(id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_user_from_companyAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' The delegate is bound to OnapiRemove_user_from_companyOperationCompleted and reused
            ' on later calls.
            If (Me.apiRemove_user_from_companyOperationCompleted Is Nothing) Then
                Me.apiRemove_user_from_companyOperationCompleted = AddressOf Me.OnapiRemove_user_from_companyOperationCompleted
            End If
            ' This sends the same seven values, in the same order, as the synchronous form.
            Me.InvokeAsync("apiRemove_user_from_company", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiRemove_user_from_companyOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiRemove_user_from_companyOperationCompleted(ByVal arg As Object)
            ' This checks the apiRemove_user_from_companyCompleted backing field for subscribers.
            If (Not (Me.apiRemove_user_from_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the state given to apiRemove_user_from_companyAsync back, so
                ' they can match the reply to its request.
                RaiseEvent apiRemove_user_from_companyCompleted(Me, New apiRemove_user_from_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiSet_reverse_proxy_conf", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiSet_reverse_proxy_conf(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal add_list() As DataObject, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal delete_list() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Additions and deletions go out together in one request. add_list carries DataObject
            ' entries and delete_list carries strings, each wrapped in item elements. A list
            ' passed as Nothing has its element left out, so a pure delete can pass add_list as
            ' Nothing.
            Dim results() As Object = Me.Invoke("apiSet_reverse_proxy_conf", New Object() {add_list, delete_list})
            ' The outcome of both lists is reported through this single returned
            ' ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiSet_reverse_proxy_confAsync(ByVal add_list() As DataObject, ByVal delete_list() As String)
            ' Forwards Nothing as userState.
            Me.apiSet_reverse_proxy_confAsync(add_list, delete_list, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiSet_reverse_proxy_confAsync(ByVal add_list() As DataObject, ByVal delete_list() As String, ByVal userState As Object)
            ' The completion delegate is cached on first use.
            If (Me.apiSet_reverse_proxy_confOperationCompleted Is Nothing) Then
                Me.apiSet_reverse_proxy_confOperationCompleted = AddressOf Me.OnapiSet_reverse_proxy_confOperationCompleted
            End If
            ' The add list comes first and the delete list second, matching the synchronous
            ' signature.
            Me.InvokeAsync("apiSet_reverse_proxy_conf", New Object() {add_list, delete_list}, Me.apiSet_reverse_proxy_confOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiSet_reverse_proxy_confOperationCompleted(ByVal arg As Object)
            ' This skips raising apiSet_reverse_proxy_confCompleted when it has no handlers.
            If (Not (Me.apiSet_reverse_proxy_confCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The EventArgs receives the reply array together with the error, cancel flag and
                ' userState.
                RaiseEvent apiSet_reverse_proxy_confCompleted(Me, New apiSet_reverse_proxy_confCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiSet_user_start_page", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiSet_user_start_page(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_procSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Every Integer here has its own Specified flag, including id_proc, unlike the acla
            ' calls where id_proc is always sent. Example: id_user 0 with id_userSpecified False
            ' and login_name set means the request names the user only by login_name. The company
            ' pair is named id_company and cod_company here but is paired the same way.
            Dim results() As Object = Me.Invoke("apiSet_user_start_page", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified})
            ' The reply is read from entry 0 and cast to ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiSet_user_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean)
            ' This is the no-state overload; it forwards Nothing.
            Me.apiSet_user_start_pageAsync(id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiSet_user_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal userState As Object)
            ' The completion delegate is cached for reuse.
            If (Me.apiSet_user_start_pageOperationCompleted Is Nothing) Then
                Me.apiSet_user_start_pageOperationCompleted = AddressOf Me.OnapiSet_user_start_pageOperationCompleted
            End If
            ' This array has nine values, and each flag directly follows the Integer it controls,
            ' mirroring the synchronous parameter order.
            Me.InvokeAsync("apiSet_user_start_page", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified}, Me.apiSet_user_start_pageOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiSet_user_start_pageOperationCompleted(ByVal arg As Object)
            ' This checks for apiSet_user_start_pageCompleted handlers before building the
            ' EventArgs.
            If (Not (Me.apiSet_user_start_pageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are forwarded to the operation's own EventArgs type.
                RaiseEvent apiSet_user_start_pageCompleted(Me, New apiSet_user_start_pageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiUnjoin_proc_to_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiUnjoin_proc_to_company(ByVal id_anag As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_procSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Four Integer/flag pairs are sent: id_anag, id_company, cod_company and id_proc. If a
            ' flag is False, its element is absent from the request, whatever value the paired
            ' Integer holds.
            Dim results() As Object = Me.Invoke("apiUnjoin_proc_to_company", New Object() {id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified})
            ' The cast assumes the first reply element is a ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiUnjoin_proc_to_companyAsync(ByVal id_anag As Integer, ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean)
            ' Forwards Nothing as the state object.
            Me.apiUnjoin_proc_to_companyAsync(id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiUnjoin_proc_to_companyAsync(ByVal id_anag As Integer, ByVal id_anagSpecified As Boolean, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal userState As Object)
            ' The delegate for this operation is created on first use.
            If (Me.apiUnjoin_proc_to_companyOperationCompleted Is Nothing) Then
                Me.apiUnjoin_proc_to_companyOperationCompleted = AddressOf Me.OnapiUnjoin_proc_to_companyOperationCompleted
            End If
            ' The eight values follow the same pair order as the synchronous signature.
            Me.InvokeAsync("apiUnjoin_proc_to_company", New Object() {id_anag, id_anagSpecified, id_company, id_companySpecified, cod_company, cod_companySpecified, id_proc, id_procSpecified}, Me.apiUnjoin_proc_to_companyOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiUnjoin_proc_to_companyOperationCompleted(ByVal arg As Object)
            ' This tests the backing field of apiUnjoin_proc_to_companyCompleted.
            If (Not (Me.apiUnjoin_proc_to_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through as they are for the handler to inspect.
                RaiseEvent apiUnjoin_proc_to_companyCompleted(Me, New apiUnjoin_proc_to_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiUnset_user_start_page", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiUnset_user_start_page(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Only the user is identified here, by id_user when id_userSpecified is True and by
            ' login_name when it is not Nothing. Passing the flag False with login_name Nothing
            ' produces a request with no child elements.
            Dim results() As Object = Me.Invoke("apiUnset_user_start_page", New Object() {id_user, id_userSpecified, login_name})
            ' The reply is read from entry 0 as ResponseApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiUnset_user_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String)
            ' This is the no-state overload.
            Me.apiUnset_user_start_pageAsync(id_user, id_userSpecified, login_name, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiUnset_user_start_pageAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal userState As Object)
            ' The completion delegate is cached.
            If (Me.apiUnset_user_start_pageOperationCompleted Is Nothing) Then
                Me.apiUnset_user_start_pageOperationCompleted = AddressOf Me.OnapiUnset_user_start_pageOperationCompleted
            End If
            ' The three values follow the synchronous parameter order.
            Me.InvokeAsync("apiUnset_user_start_page", New Object() {id_user, id_userSpecified, login_name}, Me.apiUnset_user_start_pageOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnapiUnset_user_start_pageOperationCompleted(ByVal arg As Object)
            ' This checks for apiUnset_user_start_pageCompleted handlers.
            If (Not (Me.apiUnset_user_start_pageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The userState comes back so callers can match this reply to its request.
                RaiseEvent apiUnset_user_start_pageCompleted(Me, New apiUnset_user_start_pageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("authLogin", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function authLogin(ByVal username As String, ByVal password As String, ByVal company As Integer) As <System.Xml.Serialization.XmlElementAttribute("result")> LoginResult
            ' company is a plain Integer with no Specified flag, so it is always sent, and 0 goes
            ' out as a real value. username and password travel as ordinary elements in the SOAP
            ' body, and a Nothing string drops its element.
            Dim results() As Object = Me.Invoke("authLogin", New Object() {username, password, company})
            ' Unlike the admin operations, the result is cast to LoginResult rather than
            ' ResponseApiServices.
            Return CType(results(0),LoginResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub authLoginAsync(ByVal username As String, ByVal password As String, ByVal company As Integer)
            ' Forwards Nothing as the state object.
            Me.authLoginAsync(username, password, company, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub authLoginAsync(ByVal username As String, ByVal password As String, ByVal company As Integer, ByVal userState As Object)
            ' The delegate is bound to OnauthLoginOperationCompleted and kept for later calls.
            If (Me.authLoginOperationCompleted Is Nothing) Then
                Me.authLoginOperationCompleted = AddressOf Me.OnauthLoginOperationCompleted
            End If
            ' The same three values go out in the same order as in authLogin.
            Me.InvokeAsync("authLogin", New Object() {username, password, company}, Me.authLoginOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnauthLoginOperationCompleted(ByVal arg As Object)
            ' This checks the authLoginCompleted backing field for subscribers.
            If (Not (Me.authLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' authLoginCompletedEventArgs wraps the reply array whose entry 0 is the
                ' LoginResult on success.
                RaiseEvent authLoginCompleted(Me, New authLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("authLogout", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function authLogout() As <System.Xml.Serialization.XmlElementAttribute("result")> Object
            ' New Object(-1) {} is a zero-length array, because a Visual Basic array bound names
            ' the highest index and -1 therefore means no elements. It matches an operation that
            ' takes no arguments.
            Dim results() As Object = Me.Invoke("authLogout", New Object(-1) {})
            ' The declared return type is Object, so this cast converts nothing; the caller gets
            ' whatever the serializer produced for the result element.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub authLogoutAsync()
            ' Forwards Nothing as userState.
            Me.authLogoutAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub authLogoutAsync(ByVal userState As Object)
            ' The completion delegate is cached on first use.
            If (Me.authLogoutOperationCompleted Is Nothing) Then
                Me.authLogoutOperationCompleted = AddressOf Me.OnauthLogoutOperationCompleted
            End If
            ' The empty argument array here must also have zero length to match the parameterless
            ' operation.
            Me.InvokeAsync("authLogout", New Object(-1) {}, Me.authLogoutOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnauthLogoutOperationCompleted(ByVal arg As Object)
            ' This checks for authLogoutCompleted handlers before any allocation.
            If (Not (Me.authLogoutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The logout outcome, error, cancel flag and userState reach subscribers through
                ' authLogoutCompletedEventArgs.
                RaiseEvent authLogoutCompleted(Me, New authLogoutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
