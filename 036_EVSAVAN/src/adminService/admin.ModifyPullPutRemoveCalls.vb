' Wraps remote SOAP operations that modify records, users, companies and groups, put users into or
' pull them out of company and portal groups, and remove menu-item lists from companies and
' company groups, each as a blocking call plus an event-based asynchronous pair. Every operation
' takes the same path: the public function packs its arguments into an Object array in parameter
' order and passes it to the inherited Invoke, which sends a wrapped, literal document request and
' returns the response part named result as ResponseApiServices. The asynchronous overloads
' forward to the variant taking userState, which stores a per-operation completion callback on
' first use and calls InvokeAsync with the same operation name and array. When that call ends, the
' private handler repackages the framework's completion data into an operation-specific event-args
' object and raises the matching Completed event, but only if a handler is attached.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_anag", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_anag(ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Invoke finds the serialization mapping by this operation name, so the string must
            ' equal the method name used in the SoapDocumentMethod attribute, and the array must
            ' list values in exactly the order of the parameters above. A SOAP fault returned by
            ' the server surfaces here as an exception, not as a ResponseApiServices value.
            Dim results() As Object = Me.Invoke("apiModify_anag", New Object() {data})
            ' Element 0 of the returned array is the return value; the operation has no ByRef
            ' parameters, so nothing else is read. If the response omits the result element, the
            ' cast yields Nothing, so callers should test for it before use.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_anagAsync(ByVal data As DataObject)
            ' Passing Nothing as userState leaves the completion event with nothing to tell this
            ' call apart from other outstanding calls of the same operation; use the overload
            ' below when calls must be correlated.
            Me.apiModify_anagAsync(data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_anagAsync(ByVal data As DataObject, ByVal userState As Object)
            ' The completion delegate is created only on the first asynchronous call and then kept
            ' in the field, so every later call reuses the same delegate instead of allocating a
            ' new one.
            If (Me.apiModify_anagOperationCompleted Is Nothing) Then
                Me.apiModify_anagOperationCompleted = AddressOf Me.OnapiModify_anagOperationCompleted
            End If
            ' InvokeAsync returns at once and sends the request in the background; the stored
            ' callback runs when the call succeeds, fails or is cancelled. Under the event-based
            ' asynchronous pattern the callback is posted to the synchronization context current
            ' at this point, so in a forms application the Completed event arrives on the UI
            ' thread.
            Me.InvokeAsync("apiModify_anag", New Object() {data}, Me.apiModify_anagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion data typed as Object, because the callback delegate passes a
        ''' single Object state argument.
        ''' </summary>
        Private Sub OnapiModify_anagOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is Nothing while no handler is attached; testing it
            ' first skips the cast and the event-args allocation, so a call nobody listens to ends
            ' silently, including any error it carried.
            If (Not (Me.apiModify_anagCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast matches
                ' what the framework delivers; wiring the handler to any other source would make
                ' it throw.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. A failure
                ' arrives in Error instead of being thrown, so handlers should check Error and
                ' Cancelled before relying on Results.
                RaiseEvent apiModify_anagCompleted(Me, New apiModify_anagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_company(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The two Specified flags carry XmlIgnore, so they are not sent as values; the
            ' serializer uses each one to decide whether its matching integer is written at all.
            ' Example: id_azienda 42 with id_aziendaSpecified True and cod_azienda 0 with
            ' cod_aziendaSpecified False sends only the id_azienda element, so the server never
            ' sees the default 0.
            Dim results() As Object = Me.Invoke("apiModify_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, data})
            ' Same unpacking as the other operations: element 0 is the result, and it is Nothing
            ' when the response leaves it out.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal data As DataObject)
            ' Forwards with a Nothing userState; the flag and value pairs keep their positions
            ' unchanged.
            Me.apiModify_companyAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_companyAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal data As DataObject, ByVal userState As Object)
            ' Per-operation callback field: each operation keeps its own delegate, so completions
            ' of different operations never share a handler.
            If (Me.apiModify_companyOperationCompleted Is Nothing) Then
                Me.apiModify_companyOperationCompleted = AddressOf Me.OnapiModify_companyOperationCompleted
            End If
            ' These parameters carry no XmlIgnore, yet the flags still act as presence switches,
            ' because InvokeAsync serializes through the mapping of the synchronous
            ' apiModify_company found by the name given here. The array therefore has to keep the
            ' exact order of that method's parameter list.
            Me.InvokeAsync("apiModify_company", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, data}, Me.apiModify_companyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous apiModify_company call finishes and turns the generic
        ''' completion data into this operation's event arguments.
        ''' </summary>
        Private Sub OnapiModify_companyOperationCompleted(ByVal arg As Object)
            ' With no subscriber the result, or any error, is discarded without notice.
            If (Not (Me.apiModify_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is whatever object the caller passed to the asynchronous overload, or
                ' Nothing when the shorter overload was used.
                RaiseEvent apiModify_companyCompleted(Me, New apiModify_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_company_group(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The company is named by id_azienda and cod_azienda, each switched on or off by its
            ' flag, and the group by sigla_grp. sigla_grp has no flag: under literal use a Nothing
            ' string is left out of the request, while an empty string is sent as an empty
            ' element, so the two reach the server differently.
            Dim results() As Object = Me.Invoke("apiModify_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject)
            ' Forwards with Nothing for userState; the six values keep their order.
            Me.apiModify_company_groupAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject, ByVal userState As Object)
            ' Delegate created once and reused for every later apiModify_company_group call on
            ' this instance.
            If (Me.apiModify_company_groupOperationCompleted Is Nothing) Then
                Me.apiModify_company_groupOperationCompleted = AddressOf Me.OnapiModify_company_groupOperationCompleted
            End If
            ' The six-entry array must match the synchronous method's parameters position by
            ' position; because it is typed Object, a swapped pair compiles without complaint.
            Me.InvokeAsync("apiModify_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, sigla_grp, data}, Me.apiModify_company_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiModify_company_groupOperationCompleted(ByVal arg As Object)
            ' Skips the event-args allocation when nothing is subscribed.
            If (Not (Me.apiModify_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the framework's completion values through unchanged to the handlers.
                RaiseEvent apiModify_company_groupCompleted(Me, New apiModify_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_portal_group(ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The portal group can be given by id_grp, which is written only when id_grpSpecified
            ' is True, or by sigla_grp, which is left out when Nothing. Example: id_grp 7 with the
            ' flag False and sigla_grp Nothing sends neither key, only data.
            Dim results() As Object = Me.Invoke("apiModify_portal_group", New Object() {id_grp, id_grpSpecified, sigla_grp, data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_portal_groupAsync(ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject)
            ' Forwards with Nothing for userState.
            Me.apiModify_portal_groupAsync(id_grp, id_grpSpecified, sigla_grp, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_portal_groupAsync(ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal data As DataObject, ByVal userState As Object)
            If (Me.apiModify_portal_groupOperationCompleted Is Nothing) Then
                ' Lazy creation of the completion delegate, as for the other operations.
                Me.apiModify_portal_groupOperationCompleted = AddressOf Me.OnapiModify_portal_groupOperationCompleted
            End If
            ' Same argument order as the synchronous apiModify_portal_group, since the mapping is
            ' taken from that method by name.
            Me.InvokeAsync("apiModify_portal_group", New Object() {id_grp, id_grpSpecified, sigla_grp, data}, Me.apiModify_portal_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiModify_portal_groupOperationCompleted(ByVal arg As Object)
            ' A call with no subscriber ends silently.
            If (Not (Me.apiModify_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiModify_portal_groupCompleted(Me, New apiModify_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_user", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_user(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The user is picked by id_user, sent only when id_userSpecified is True, and by
            ' login_name, sent only when it is not Nothing; data carries the changes.
            Dim results() As Object = Me.Invoke("apiModify_user", New Object() {id_user, id_userSpecified, login_name, data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal data As DataObject)
            ' Forwards with Nothing for userState.
            Me.apiModify_userAsync(id_user, id_userSpecified, login_name, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_userAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal data As DataObject, ByVal userState As Object)
            If (Me.apiModify_userOperationCompleted Is Nothing) Then
                Me.apiModify_userOperationCompleted = AddressOf Me.OnapiModify_userOperationCompleted
            End If
            ' Array order matches the synchronous apiModify_user parameters.
            Me.InvokeAsync("apiModify_user", New Object() {id_user, id_userSpecified, login_name, data}, Me.apiModify_userOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiModify_userOperationCompleted(ByVal arg As Object)
            ' Nothing is raised, and errors are dropped, when no handler is attached.
            If (Not (Me.apiModify_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiModify_userCompleted(Me, New apiModify_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiModify_user_username", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiModify_user_username(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal new_login_name As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Takes no DataObject. login_name and new_login_name are both plain strings in an
            ' untyped array, so swapping them would send the names reversed with no compile-time
            ' error; keep the order identical to the parameter list.
            Dim results() As Object = Me.Invoke("apiModify_user_username", New Object() {id_user, id_userSpecified, login_name, new_login_name})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiModify_user_usernameAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal new_login_name As String)
            ' Forwards with Nothing for userState.
            Me.apiModify_user_usernameAsync(id_user, id_userSpecified, login_name, new_login_name, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiModify_user_usernameAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal new_login_name As String, ByVal userState As Object)
            If (Me.apiModify_user_usernameOperationCompleted Is Nothing) Then
                Me.apiModify_user_usernameOperationCompleted = AddressOf Me.OnapiModify_user_usernameOperationCompleted
            End If
            ' The same two strings in the same order as the synchronous method's array.
            Me.InvokeAsync("apiModify_user_username", New Object() {id_user, id_userSpecified, login_name, new_login_name}, Me.apiModify_user_usernameOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiModify_user_usernameOperationCompleted(ByVal arg As Object)
            ' Handler test before raising, as for every operation here.
            If (Not (Me.apiModify_user_usernameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiModify_user_usernameCompleted(Me, New apiModify_user_usernameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiPull_out_user_from_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiPull_out_user_from_company_group(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Ten entries, four of them presence flags, identify the company, the user and the
            ' group. Because the array is typed Object, inserting or dropping one entry shifts
            ' every later value onto the wrong parameter without any compile-time error.
            Dim results() As Object = Me.Invoke("apiPull_out_user_from_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp})
            ' The server's answer comes back in the result element, read here from position 0.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiPull_out_user_from_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards all ten values and adds Nothing as userState.
            Me.apiPull_out_user_from_company_groupAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiPull_out_user_from_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            If (Me.apiPull_out_user_from_company_groupOperationCompleted Is Nothing) Then
                Me.apiPull_out_user_from_company_groupOperationCompleted = AddressOf Me.OnapiPull_out_user_from_company_groupOperationCompleted
            End If
            ' Same ten-entry order as the synchronous method; the flags act as presence switches
            ' here too, because serialization follows that method's mapping.
            Me.InvokeAsync("apiPull_out_user_from_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp}, Me.apiPull_out_user_from_company_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiPull_out_user_from_company_groupOperationCompleted(ByVal arg As Object)
            ' Completion with no subscriber is not reported.
            If (Not (Me.apiPull_out_user_from_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds this operation's event arguments from the framework's completion values.
                RaiseEvent apiPull_out_user_from_company_groupCompleted(Me, New apiPull_out_user_from_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiPull_out_user_from_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiPull_out_user_from_portal_group(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Same user and group keys as the company variant, minus the company pair: six
            ' entries, two of them flags.
            Dim results() As Object = Me.Invoke("apiPull_out_user_from_portal_group", New Object() {id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiPull_out_user_from_portal_groupAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards with Nothing for userState.
            Me.apiPull_out_user_from_portal_groupAsync(id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiPull_out_user_from_portal_groupAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            If (Me.apiPull_out_user_from_portal_groupOperationCompleted Is Nothing) Then
                Me.apiPull_out_user_from_portal_groupOperationCompleted = AddressOf Me.OnapiPull_out_user_from_portal_groupOperationCompleted
            End If
            ' Array order must match the synchronous apiPull_out_user_from_portal_group.
            Me.InvokeAsync("apiPull_out_user_from_portal_group", New Object() {id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp}, Me.apiPull_out_user_from_portal_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiPull_out_user_from_portal_groupOperationCompleted(ByVal arg As Object)
            ' No handler, no event.
            If (Not (Me.apiPull_out_user_from_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiPull_out_user_from_portal_groupCompleted(Me, New apiPull_out_user_from_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiPut_user_in_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiPut_user_in_company_group(ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Shares the exact parameter list of apiPull_out_user_from_company_group and differs
            ' only in the operation name, so passing the wrong name string would run the opposite
            ' action with valid-looking arguments.
            Dim results() As Object = Me.Invoke("apiPut_user_in_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiPut_user_in_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards with Nothing for userState.
            Me.apiPut_user_in_company_groupAsync(id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiPut_user_in_company_groupAsync(ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            If (Me.apiPut_user_in_company_groupOperationCompleted Is Nothing) Then
                Me.apiPut_user_in_company_groupOperationCompleted = AddressOf Me.OnapiPut_user_in_company_groupOperationCompleted
            End If
            ' The operation name string selects both the remote action and the serialization
            ' mapping.
            Me.InvokeAsync("apiPut_user_in_company_group", New Object() {id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp}, Me.apiPut_user_in_company_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiPut_user_in_company_groupOperationCompleted(ByVal arg As Object)
            ' Skipped entirely when no handler is attached.
            If (Not (Me.apiPut_user_in_company_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiPut_user_in_company_groupCompleted(Me, New apiPut_user_in_company_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiPut_user_in_portal_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiPut_user_in_portal_group(ByVal id_user As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Same six entries as the portal pull-out call; only the operation name differs.
            Dim results() As Object = Me.Invoke("apiPut_user_in_portal_group", New Object() {id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiPut_user_in_portal_groupAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String)
            ' Forwards with Nothing for userState.
            Me.apiPut_user_in_portal_groupAsync(id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiPut_user_in_portal_groupAsync(ByVal id_user As Integer, ByVal id_userSpecified As Boolean, ByVal login_name As String, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal userState As Object)
            If (Me.apiPut_user_in_portal_groupOperationCompleted Is Nothing) Then
                Me.apiPut_user_in_portal_groupOperationCompleted = AddressOf Me.OnapiPut_user_in_portal_groupOperationCompleted
            End If
            ' Same order as the synchronous apiPut_user_in_portal_group parameters.
            Me.InvokeAsync("apiPut_user_in_portal_group", New Object() {id_user, id_userSpecified, login_name, id_grp, id_grpSpecified, sigla_grp}, Me.apiPut_user_in_portal_groupOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiPut_user_in_portal_groupOperationCompleted(ByVal arg As Object)
            ' Completion with no subscriber is not reported.
            If (Not (Me.apiPut_user_in_portal_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiPut_user_in_portal_groupCompleted(Me, New apiPut_user_in_portal_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_acla_company", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_acla_company(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' id_proc has no Specified flag, so it is always written, 0 included. Each list goes
            ' out as an array whose entries are each wrapped in an element named item; for example
            ' lst_id_item_menu {5, 7} becomes two item elements. A list passed as Nothing is left
            ' out of the request, while an empty array is sent as an empty element.
            Dim results() As Object = Me.Invoke("apiRemove_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Forwards both lists as given, with Nothing for userState.
            Me.apiRemove_acla_companyAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_companyAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Delegate built on the first call and reused afterwards.
            If (Me.apiRemove_acla_companyOperationCompleted Is Nothing) Then
                Me.apiRemove_acla_companyOperationCompleted = AddressOf Me.OnapiRemove_acla_companyOperationCompleted
            End If
            ' The two list arrays go in the same last two positions as in the synchronous method.
            Me.InvokeAsync("apiRemove_acla_company", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, lst_id_item_menu, lst_code_item_menu}, Me.apiRemove_acla_companyOperationCompleted, userState)
        End Sub
        
        Private Sub OnapiRemove_acla_companyOperationCompleted(ByVal arg As Object)
            ' Errors of a call with no subscriber are dropped.
            If (Not (Me.apiRemove_acla_companyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent apiRemove_acla_companyCompleted(Me, New apiRemove_acla_companyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("apiRemove_acla_company_group", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function apiRemove_acla_company_group(ByVal id_proc As Integer, ByVal id_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_id_item_menu() As System.Nullable(Of Integer), <System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal lst_code_item_menu() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Combines the company keys, the group keys and the two item lists: ten entries after
            ' id_proc's leading position, three of them flags. As with the other long arrays, one
            ' misplaced entry shifts every later value onto the wrong parameter without any
            ' compile-time error.
            Dim results() As Object = Me.Invoke("apiRemove_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String)
            ' Forwards every value and adds Nothing as userState.
            Me.apiRemove_acla_company_groupAsync(id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub apiRemove_acla_company_groupAsync(ByVal id_proc As Integer, ByVal id_azienda As Integer, ByVal id_aziendaSpecified As Boolean, ByVal cod_azienda As Integer, ByVal cod_aziendaSpecified As Boolean, ByVal id_grp As Integer, ByVal id_grpSpecified As Boolean, ByVal sigla_grp As String, ByVal lst_id_item_menu() As System.Nullable(Of Integer), ByVal lst_code_item_menu() As String, ByVal userState As Object)
            ' Lazy delegate creation, as for the other operations.
            If (Me.apiRemove_acla_company_groupOperationCompleted Is Nothing) Then
                Me.apiRemove_acla_company_groupOperationCompleted = AddressOf Me.OnapiRemove_acla_company_groupOperationCompleted
            End If
            ' Must keep the synchronous apiRemove_acla_company_group order, with the lists last,
            ' because serialization uses that method's mapping.
            Me.InvokeAsync("apiRemove_acla_company_group", New Object() {id_proc, id_azienda, id_aziendaSpecified, cod_azienda, cod_aziendaSpecified, id_grp, id_grpSpecified, sigla_grp, lst_id_item_menu, lst_code_item_menu}, Me.apiRemove_acla_company_groupOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
