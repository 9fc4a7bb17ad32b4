' Exposes the remote admin SOAP operations as methods on a client proxy: enabling companies and
' users, reading a company's branches, offices, groups and their users, and looking up user data
' and start-page procedures. Each operation has a blocking function that hands its arguments to
' Invoke and casts the first returned object. It also has an asynchronous pair of overloads: one
' forwards with a Nothing user state, and the other lazily creates a callback delegate and calls
' InvokeAsync. When a reply arrives, the matching private On...OperationCompleted handler
' repackages the InvokeCompletedEventArgs into an operation-specific args object and raises the
' completed event. The callback delegate fields and event handlers live on the instance, so every
' call made through one proxy object shares them.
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
        ''' Completion callback for the acla portal user enable call. InvokeAsync posts it through
        ''' the AsyncOperation it created, so it runs on the SynchronizationContext captured when
        ''' the call started; a handler attached from a UI thread is therefore called back on that
        ''' thread.
        ''' </summary>
        Private Sub OnapiEnable_acla_portal_userOperationCompleted(ByVal arg As Object)
            ' apiEnable_acla_portal_userCompletedEvent is the hidden delegate field Visual Basic
            ' creates for the event of that name. It is Nothing while no handler is attached, and
            ' in that case the reply is dropped here, including any error it carries.
            If (Not (Me.apiEnable_acla_portal_userCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs as the callback argument; any
                ' other object reaching this line would make the CType throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed on as they are, so a handler
                ' sees the server reply, a transport or SOAP fault, a CancelAsync cancellation and
                ' the caller's token in one object.
                RaiseEvent apiEnable_acla_portal_userCompleted(Me, New apiEnable_acla_portal_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_company(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The object array is positional and must match this function's parameter list, the
            ' Specified flags included, because Invoke finds the method by the name
            ' "apiEnable_company" on this class and maps the values by position. The XmlIgnore
            ' flags are never sent as elements; under the XmlSerializer Specified convention they
            ' decide whether their partner goes out. For example, id_azienda = 42 with
            ' id_aziendaSpecified = False sends no id_azienda element at all.
            Dim results() As Object = Me.Invoke("apiEnable_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' Invoke returns the return value at index 0, followed by any ByRef values; there are
            ' none here, so only results(0) is read. If that element is Nothing the function
            ' returns Nothing, and if it has another type CType throws.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiEnable_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            ' Convenience overload. With userState Nothing, a completed handler cannot tell this
            ' call apart from other pending apiEnable_company calls, so use the five-argument
            ' overload when several calls may overlap.
            Me.apiEnable_companyAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiEnable_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' The delegate is built once and kept in a field, so later calls reuse the same
            ' SendOrPostCallback instead of allocating a new one each time.
            If (Me.apiEnable_companyOperationCompleted Is Nothing) Then
                Me.apiEnable_companyOperationCompleted = AddressOf Me.OnapiEnable_companyOperationCompleted
            End If
            ' InvokeAsync returns at once and resolves its SOAP metadata from the name
            ' "apiEnable_company". The array must therefore follow the synchronous function's
            ' parameters in order. userState comes back in the completed event and can also be
            ' passed to CancelAsync to cancel this call.
            Me.InvokeAsync("apiEnable_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiEnable_companyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A failed or cancelled asynchronous call ends here instead of throwing, so a handler of
        ''' apiEnable_companyCompleted must check Error and Cancelled before it reads any result.
        ''' </summary>
        Private Sub OnapiEnable_companyOperationCompleted(ByVal arg As Object)
            ' Checking the hidden event field first skips the cast and the args allocation when
            ' nobody listens; RaiseEvent alone would already do nothing in that case.
            If (Not (Me.apiEnable_companyCompletedEvent) Is Nothing) Then
                ' Same cast as in the other completion callbacks; the argument comes from
                ' InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object receives Results with the ResponseApiServices reply at index 0,
                ' just as the synchronous apiEnable_company reads it.
                RaiseEvent apiEnable_companyCompleted(Me, New apiEnable_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiEnable_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiEnable_user(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Seven values in signature order. A user can be given by id_user and by login_name;
            ' login_name is a String and has no Specified flag. For example, {0, False, "user01",
            ' 0, False, 15, True} sends login_name and cod_azienda, while id_user and id_azienda
            ' stay out of the request.
            Dim results() As Object = Me.Invoke("apiEnable_user", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified})
            ' The reply type is ResponseApiServices, the same as apiEnable_company; the apiGet_
            ' functions below return ResponseGetApiServices.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiEnable_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean)
            ' Forwards with a Nothing user state; the order of the seven arguments is preserved
            ' exactly.
            Me.apiEnable_userAsync(id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiEnable_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal userState As Object)
            ' Lazily creates the shared callback on the first asynchronous apiEnable_user call
            ' made through this proxy instance.
            If (Me.apiEnable_userOperationCompleted Is Nothing) Then
                Me.apiEnable_userOperationCompleted = AddressOf Me.OnapiEnable_userOperationCompleted
            End If
            ' The array mirrors the synchronous apiEnable_user parameters, because InvokeAsync
            ' serializes by position against that method's metadata.
            Me.InvokeAsync("apiEnable_user", New Object() {id_user, id_userSpecified, login_name, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified}, Me.apiEnable_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises apiEnable_userCompleted on the captured synchronization context once the server
        ''' reply or the failure is known.
        ''' </summary>
        Private Sub OnapiEnable_userOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result and any Error are discarded silently.
            If (Not (Me.apiEnable_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is the object given to the eight-argument overload, or Nothing when
                ' the seven-argument overload was used.
                RaiseEvent apiEnable_userCompleted(Me, New apiEnable_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_branch_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_branch_users(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal cod_branch As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_branchSpecified As Boolean, ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Twelve values made of six value/flag pairs. The flags give each filter three states:
            ' enabled = False with enabledSpecified = True sends an explicit false,
            ' enabledSpecified = False omits the filter whatever enabled holds, and True/True
            ' sends true.
            Dim results() As Object = Me.Invoke("apiGet_company_branch_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, cod_branch, cod_branchSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Paged listing calls return ResponseGetApiServices; a wrong type in results(0) makes
            ' CType throw instead of returning Nothing.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_branch_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal cod_branch As Integer, ByVal cod_branchSpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with userState Nothing; each pair of value and flag arguments must stay
            ' adjacent and in order.
            Me.apiGet_company_branch_usersAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, cod_branch, cod_branchSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_branch_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal cod_branch As Integer, ByVal cod_branchSpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' The delegate field is set only while it is Nothing, so repeated calls keep the same
            ' callback instance.
            If (Me.apiGet_company_branch_usersOperationCompleted Is Nothing) Then
                Me.apiGet_company_branch_usersOperationCompleted = AddressOf Me.OnapiGet_company_branch_usersOperationCompleted
            End If
            ' Positions here must line up with the twelve parameters of the synchronous
            ' apiGet_company_branch_users, which is where InvokeAsync reads the element names and
            ' the Specified mapping.
            Me.InvokeAsync("apiGet_company_branch_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, cod_branch, cod_branchSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_branch_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the generic completion args into apiGet_company_branch_usersCompletedEventArgs for
        ''' subscribers.
        ''' </summary>
        Private Sub OnapiGet_company_branch_usersOperationCompleted(ByVal arg As Object)
            ' Testing the hidden event field avoids building args when no one has subscribed.
            If (Not (Me.apiGet_company_branch_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four fields are passed unchanged; Error is the place where a SOAP fault from
                ' this call shows up.
                RaiseEvent apiGet_company_branch_usersCompleted(Me, New apiGet_company_branch_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_branches", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_branches(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Eight values made of four value/flag pairs. For example, page_len = 25 and page = 2
            ' with both flags True send both elements. Leaving pageSpecified False omits page,
            ' even though the Integer still holds 0 or whatever was passed.
            Dim results() As Object = Me.Invoke("apiGet_company_branches", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Index 0 holds the deserialized "result" element as named by the XmlElementAttribute
            ' on the return type.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_branchesAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Convenience overload that passes Nothing as the user state.
            Me.apiGet_company_branchesAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_branchesAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Shared callback, created on the first asynchronous call and reused afterwards.
            If (Me.apiGet_company_branchesOperationCompleted Is Nothing) Then
                Me.apiGet_company_branchesOperationCompleted = AddressOf Me.OnapiGet_company_branchesOperationCompleted
            End If
            ' The array follows the synchronous apiGet_company_branches signature; reordering it
            ' would send values under the wrong element names.
            Me.InvokeAsync("apiGet_company_branches", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_branchesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the captured synchronization context after InvokeAsync completes.
        ''' </summary>
        Private Sub OnapiGet_company_branchesOperationCompleted(ByVal arg As Object)
            ' Skips all work when apiGet_company_branchesCompleted has no handler.
            If (Not (Me.apiGet_company_branchesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the reply in Results, or a fault in Error, together with their
                ' UserState.
                RaiseEvent apiGet_company_branchesCompleted(Me, New apiGet_company_branchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_group_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_group_users(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal sigla_group As String, ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Nine values in the order of this function's parameters. sigla_group is a String
            ' without a flag, and the company is given here only by id_company; enabled, page_len
            ' and page each travel with their Specified flag.
            Dim results() As Object = Me.Invoke("apiGet_company_group_users", New Object() {id_company, id_companySpecified, sigla_group, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Returns Nothing if results(0) is Nothing; otherwise the value must be a
            ' ResponseGetApiServices.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_group_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal sigla_group As String, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards every argument it receives with userState Nothing.
            Me.apiGet_company_group_usersAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, sigla_group, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_group_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal sigla_group As String, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' The callback delegate is created once per proxy instance.
            If (Me.apiGet_company_group_usersOperationCompleted Is Nothing) Then
                Me.apiGet_company_group_usersOperationCompleted = AddressOf Me.OnapiGet_company_group_usersOperationCompleted
            End If
            ' InvokeAsync maps this array by position onto the nine parameters of the synchronous
            ' apiGet_company_group_users, the method whose metadata it looks up by name.
            Me.InvokeAsync("apiGet_company_group_users", New Object() {id_company, id_companySpecified, sigla_group, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_group_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback that raises apiGet_company_group_usersCompleted.
        ''' </summary>
        Private Sub OnapiGet_company_group_usersOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply and any error are lost here.
            If (Not (Me.apiGet_company_group_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState lets a handler match this completion to the call that started it.
                RaiseEvent apiGet_company_group_usersCompleted(Me, New apiGet_company_group_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_groups", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_groups(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Six values: id_company, page_len and page, each followed by its Specified flag. With
            ' all three flags False the request carries none of these elements.
            Dim results() As Object = Me.Invoke("apiGet_company_groups", New Object() {id_company, id_companySpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' The cast yields the ResponseGetApiServices reply taken from index 0.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_groupsAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with userState Nothing, keeping the argument order of the nine-argument
            ' overload.
            Me.apiGet_company_groupsAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_groupsAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Creates the callback only on the first call.
            If (Me.apiGet_company_groupsOperationCompleted Is Nothing) Then
                Me.apiGet_company_groupsOperationCompleted = AddressOf Me.OnapiGet_company_groupsOperationCompleted
            End If
            ' This array is matched by position against the six parameters of the synchronous
            ' apiGet_company_groups.
            Me.InvokeAsync("apiGet_company_groups", New Object() {id_company, id_companySpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_groupsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises apiGet_company_groupsCompleted with the data taken from the
        ''' InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnapiGet_company_groupsOperationCompleted(ByVal arg As Object)
            ' Does nothing if no handler is attached.
            If (Not (Me.apiGet_company_groupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when CancelAsync was called with this call's user state before
                ' the reply arrived.
                RaiseEvent apiGet_company_groupsCompleted(Me, New apiGet_company_groupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_office_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_office_users(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal cod_office As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_officeSpecified As Boolean, ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Twelve values in six value/flag pairs, the same layout as
            ' apiGet_company_branch_users with cod_office in place of cod_branch. For example,
            ' cod_office = 7 with cod_officeSpecified = False sends no office filter.
            Dim results() As Object = Me.Invoke("apiGet_company_office_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, cod_office, cod_officeSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Returns the cast reply at index 0.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_office_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal cod_office As Integer, ByVal cod_officeSpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Convenience overload that supplies Nothing as the user state.
            Me.apiGet_company_office_usersAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, cod_office, cod_officeSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_office_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal cod_office As Integer, ByVal cod_officeSpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Creates the shared callback lazily.
            If (Me.apiGet_company_office_usersOperationCompleted Is Nothing) Then
                Me.apiGet_company_office_usersOperationCompleted = AddressOf Me.OnapiGet_company_office_usersOperationCompleted
            End If
            ' The positions must match the synchronous apiGet_company_office_users parameters,
            ' Specified flags included.
            Me.InvokeAsync("apiGet_company_office_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, cod_office, cod_officeSpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_office_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for the office users call.
        ''' </summary>
        Private Sub OnapiGet_company_office_usersOperationCompleted(ByVal arg As Object)
            ' Skips the work when there are no subscribers.
            If (Not (Me.apiGet_company_office_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands on the reply, the error, the cancellation flag and the caller's state.
                RaiseEvent apiGet_company_office_usersCompleted(Me, New apiGet_company_office_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_offices", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_offices(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Eight values in four value/flag pairs, the same shape as apiGet_company_branches.
            Dim results() As Object = Me.Invoke("apiGet_company_offices", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Index 0 is the only element read; this operation returns no ByRef values.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_officesAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with userState Nothing.
            Me.apiGet_company_officesAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_officesAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' The field keeps one delegate for every asynchronous apiGet_company_offices call on
            ' this instance.
            If (Me.apiGet_company_officesOperationCompleted Is Nothing) Then
                Me.apiGet_company_officesOperationCompleted = AddressOf Me.OnapiGet_company_officesOperationCompleted
            End If
            ' Serialized by position against the synchronous apiGet_company_offices signature.
            Me.InvokeAsync("apiGet_company_offices", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_officesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises apiGet_company_officesCompleted after the call completes.
        ''' </summary>
        Private Sub OnapiGet_company_officesOperationCompleted(ByVal arg As Object)
            ' Does nothing when apiGet_company_officesCompleted has no handler.
            If (Not (Me.apiGet_company_officesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set instead of an exception being thrown when this call fails.
                RaiseEvent apiGet_company_officesCompleted(Me, New apiGet_company_officesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_company_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_company_users(ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Ten values in five value/flag pairs: company by id and code, the enabled filter, and
            ' paging. With every flag False, the request element is sent with none of its child
            ' elements.
            Dim results() As Object = Me.Invoke("apiGet_company_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified})
            ' Casts the first returned object to ResponseGetApiServices.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean)
            ' Forwards with a Nothing user state.
            Me.apiGet_company_usersAsync(id_company, id_companySpecified, cod_company, cod_companySpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_company_usersAsync(ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal enabled As Boolean, ByVal enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal userState As Object)
            ' Lazily creates the callback delegate.
            If (Me.apiGet_company_usersOperationCompleted Is Nothing) Then
                Me.apiGet_company_usersOperationCompleted = AddressOf Me.OnapiGet_company_usersOperationCompleted
            End If
            ' Order follows the ten parameters of the synchronous apiGet_company_users.
            Me.InvokeAsync("apiGet_company_users", New Object() {id_company, id_companySpecified, cod_company, cod_companySpecified, enabled, enabledSpecified, page_len, page_lenSpecified, page, pageSpecified}, Me.apiGet_company_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback that raises apiGet_company_usersCompleted.
        ''' </summary>
        Private Sub OnapiGet_company_usersOperationCompleted(ByVal arg As Object)
            ' The reply is ignored when no handler is attached.
            If (Not (Me.apiGet_company_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the reply in Results and the caller's token in UserState.
                RaiseEvent apiGet_company_usersCompleted(Me, New apiGet_company_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_data_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_data_users(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean, ByVal users_enabled As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal users_enabledSpecified As Boolean, ByVal page_len As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal page_lenSpecified As Boolean, ByVal page As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal pageSpecified As Boolean, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal columns_name() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseGetApiServices
            ' Fourteen values: six value/flag pairs, login_name, and columns_name last.
            ' XmlArrayItemAttribute("item") serializes columns_name as a wrapper element with one
            ' item child per string, so {"name", "email"} becomes two item elements.
            Dim results() As Object = Me.Invoke("apiGet_data_users", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, users_enabled, users_enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, columns_name})
            ' Index 0 holds the result element; the array argument is not returned.
            Return CType(results(0),ResponseGetApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiGet_data_usersAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal users_enabled As Boolean, ByVal users_enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal columns_name() As String)
            ' Forwards with userState Nothing; columns_name is passed as the same array reference.
            Me.apiGet_data_usersAsync(id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, users_enabled, users_enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, columns_name, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiGet_data_usersAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, ByVal cod_companySpecified As Boolean, ByVal users_enabled As Boolean, ByVal users_enabledSpecified As Boolean, ByVal page_len As Integer, ByVal page_lenSpecified As Boolean, ByVal page As Integer, ByVal pageSpecified As Boolean, ByVal columns_name() As String, ByVal userState As Object)
            ' Creates the callback once, on the first asynchronous call.
            If (Me.apiGet_data_usersOperationCompleted Is Nothing) Then
                Me.apiGet_data_usersOperationCompleted = AddressOf Me.OnapiGet_data_usersOperationCompleted
            End If
            ' The array must mirror the synchronous apiGet_data_users parameters, with
            ' columns_name in the last position.
            Me.InvokeAsync("apiGet_data_users", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified, users_enabled, users_enabledSpecified, page_len, page_lenSpecified, page, pageSpecified, columns_name}, Me.apiGet_data_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises apiGet_data_usersCompleted on the captured synchronization context.
        ''' </summary>
        Private Sub OnapiGet_data_usersOperationCompleted(ByVal arg As Object)
            ' Skips the work when there are no subscribers.
            If (Not (Me.apiGet_data_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled should be checked before the handler uses any result.
                RaiseEvent apiGet_data_usersCompleted(Me, New apiGet_data_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiGet_id_procs_usable_as_start_page", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiGet_id_procs_usable_as_start_page(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_companySpecified As Boolean, ByVal cod_company As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_companySpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Seven values with the same user and company layout as apiEnable_user: id_user,
            ' login_name, id_company and cod_company, each value type paired with its Specified
            ' flag.
            Dim results() As Object = Me.Invoke("apiGet_id_procs_usable_as_start_page", New Object() {id_user, id_userSpecified, login_name, id_company, id_companySpecified, cod_company, cod_companySpecified})
            ' Unlike the other apiGet_ calls, this one returns ResponseApiServices, so the cast
            ' targets that type.
            Return CType(results(0),ResponseApiServices)
        End Function
        
    End Class
    
End Namespace
