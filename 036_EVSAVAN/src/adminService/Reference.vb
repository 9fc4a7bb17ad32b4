' Wraps a remote SOAP admin service so callers can use each operation as an ordinary method, and
' defines two of the data types its replies carry. Each operation has a blocking function that
' passes its arguments to the base class Invoke and casts the first element of the returned array.
' It also has two async overloads that start InvokeAsync, and a private handler that turns the
' base class's untyped completion arguments into a typed event. The async members of one operation
' share a single callback delegate, created on first use. The userState given to an async call is
' what its completion event reports back and what CancelAsync uses to find the call. Reply objects
' such as ResponseApiServices and DataObject are filled by the XML serializer through their public
' read-write properties, and statusSpecified records whether the optional status element was
' actually present.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute fixes the wire format. The request body is one element named after the
        ''' operation, in the types namespace, with one child per parameter, and the reply is
        ''' unwrapped the same way. Changing the action or element names here changes what is sent,
        ''' so they must stay in step with the service description.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("authUser_companies", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function authUser_companies(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> Company()
            ' Invoke finds this method by the given name and serializes the Object array against
            ' its parameters by position. It blocks until the reply arrives and returns the values
            ' with the return value at index 0. A SOAP fault from the server surfaces here as a
            ' SoapException rather than a result.
            Dim results() As Object = Me.Invoke("authUser_companies", New Object() {username, password})
            ' The reply's result element holds item children, so the serializer has already built
            ' a Company array. A missing result element leaves Nothing here, so callers should
            ' test for Nothing before looping.
            Return CType(results(0),Company())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so completion handlers get no
        ''' token to tell this call apart from other calls of the same operation.
        ''' </summary>
        Public Overloads Sub authUser_companiesAsync(ByVal username As String, ByVal password As String)
            Me.authUser_companiesAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub authUser_companiesAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            ' The callback delegate is built once and kept in
            ' authUser_companiesOperationCompleted, so every later async call of this operation
            ' reuses it instead of allocating a new delegate.
            If (Me.authUser_companiesOperationCompleted Is Nothing) Then
                Me.authUser_companiesOperationCompleted = AddressOf Me.OnauthUser_companiesOperationCompleted
            End If
            ' InvokeAsync returns at once and the reply is processed in the background.
            ' OnauthUser_companiesOperationCompleted is posted back through the synchronization
            ' context current at this call, so when started on a UI thread, the event is raised on
            ' that thread.
            Me.InvokeAsync("authUser_companies", New Object() {username, password}, Me.authUser_companiesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class's untyped callback to the public event. arg is an
        ''' InvokeCompletedEventArgs carrying the result array, any error, the cancel flag and the
        ''' caller's userState.
        ''' </summary>
        Private Sub OnauthUser_companiesOperationCompleted(ByVal arg As Object)
            ' authUser_companiesCompletedEvent is the hidden backing field of the
            ' authUser_companiesCompleted event. When nobody has subscribed it is Nothing, and the
            ' reply, including any error, is dropped without notice.
            If (Not (Me.authUser_companiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the raw return values with the Company array at index 0. The typed
                ' args object is where a subscriber reads it, together with Error and Cancelled,
                ' which must be checked first.
                RaiseEvent authUser_companiesCompleted(Me, New authUser_companiesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request element has no children. The reply is a single
        ''' ResponseApiServices under a result element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("controlRestart_apache", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function controlRestart_apache() As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' New Object(-1) {} declares an array with upper bound -1, which means zero elements,
            ' matching the empty parameter list.
            Dim results() As Object = Me.Invoke("controlRestart_apache", New Object(-1) {})
            ' A reply with no result element yields Nothing, so callers must check before reading
            ' status or data.
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub controlRestart_apacheAsync()
            ' Starts the restart call with no userState, the same way the other parameterless
            ' async overloads do.
            Me.controlRestart_apacheAsync(Nothing)
        End Sub
        
        Public Overloads Sub controlRestart_apacheAsync(ByVal userState As Object)
            If (Me.controlRestart_apacheOperationCompleted Is Nothing) Then
                Me.controlRestart_apacheOperationCompleted = AddressOf Me.OncontrolRestart_apacheOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking call. The shared delegate routes
            ' the reply to OncontrolRestart_apacheOperationCompleted.
            Me.InvokeAsync("controlRestart_apache", New Object(-1) {}, Me.controlRestart_apacheOperationCompleted, userState)
        End Sub
        
        Private Sub OncontrolRestart_apacheOperationCompleted(ByVal arg As Object)
            If (Not (Me.controlRestart_apacheCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the ResponseApiServices at index 0 of Results only when Error is
                ' Nothing and Cancelled is False.
                RaiseEvent controlRestart_apacheCompleted(Me, New controlRestart_apacheCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other list operations, the items here are nillable and unqualified. An item
        ''' marked xsi:nil becomes a Nothing entry in the Application array, and item elements are
        ''' expected without a namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("get_ver", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_ver() As <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=true, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> Application()
            Dim results() As Object = Me.Invoke("get_ver", New Object(-1) {})
            ' For example, a reply with three items, the second one nil, casts to an Application
            ' array of length 3 whose element 1 is Nothing, so each entry needs a null check.
            Return CType(results(0),Application())
        End Function
        
        Public Overloads Sub get_verAsync()
            Me.get_verAsync(Nothing)
        End Sub
        
        Public Overloads Sub get_verAsync(ByVal userState As Object)
            If (Me.get_verOperationCompleted Is Nothing) Then
                Me.get_verOperationCompleted = AddressOf Me.Onget_verOperationCompleted
            End If
            ' Same zero-element argument array as get_ver. The reply comes back through the
            ' get_verOperationCompleted delegate.
            Me.InvokeAsync("get_ver", New Object(-1) {}, Me.get_verOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_verOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_verCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures are forwarded the same way as successes, so get_verCompleted handlers
                ' must inspect Error before using the result.
                RaiseEvent get_verCompleted(Me, New get_verCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' installatori is sent as one element whose children are item elements, one per
        ''' FileInstaller, in array order. The reply is a single InstallResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("installApplications", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function installApplications(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal installatori() As FileInstaller) As <System.Xml.Serialization.XmlElementAttribute("result")> InstallResponse
            ' Each element of the Object array maps to one parameter, so the whole FileInstaller
            ' array is placed as the only element rather than spread across several arguments.
            Dim results() As Object = Me.Invoke("installApplications", New Object() {installatori})
            Return CType(results(0),InstallResponse)
        End Function
        
        Public Overloads Sub installApplicationsAsync(ByVal installatori() As FileInstaller)
            ' Forwards the same FileInstaller array with no userState.
            Me.installApplicationsAsync(installatori, Nothing)
        End Sub
        
        Public Overloads Sub installApplicationsAsync(ByVal installatori() As FileInstaller, ByVal userState As Object)
            If (Me.installApplicationsOperationCompleted Is Nothing) Then
                Me.installApplicationsOperationCompleted = AddressOf Me.OninstallApplicationsOperationCompleted
            End If
            ' The FileInstaller array is wrapped exactly as in the blocking call, so both paths
            ' send the same request body.
            Me.InvokeAsync("installApplications", New Object() {installatori}, Me.installApplicationsOperationCompleted, userState)
        End Sub
        
        Private Sub OninstallApplicationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.installApplicationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The InstallResponse reaches subscribers through installApplicationsCompleted
                ' with the caller's userState attached.
                RaiseEvent installApplicationsCompleted(Me, New installApplicationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless operation that returns the same InstallResponse shape as
        ''' installApplications.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("installApplications_ready", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function installApplications_ready() As <System.Xml.Serialization.XmlElementAttribute("result")> InstallResponse
            ' Zero-element argument array, since the operation takes no parameters.
            Dim results() As Object = Me.Invoke("installApplications_ready", New Object(-1) {})
            Return CType(results(0),InstallResponse)
        End Function
        
        Public Overloads Sub installApplications_readyAsync()
            Me.installApplications_readyAsync(Nothing)
        End Sub
        
        Public Overloads Sub installApplications_readyAsync(ByVal userState As Object)
            If (Me.installApplications_readyOperationCompleted Is Nothing) Then
                Me.installApplications_readyOperationCompleted = AddressOf Me.OninstallApplications_readyOperationCompleted
            End If
            ' The reply arrives through installApplications_readyOperationCompleted, created on
            ' the first async call.
            Me.InvokeAsync("installApplications_ready", New Object(-1) {}, Me.installApplications_readyOperationCompleted, userState)
        End Sub
        
        Private Sub OninstallApplications_readyOperationCompleted(ByVal arg As Object)
            If (Not (Me.installApplications_readyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent installApplications_readyCompleted(Me, New installApplications_readyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' uids are sent as item elements in the order given. Nothing here filters duplicates or
        ''' empty strings, so they go to the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("installApplications_uploaded", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function installApplications_uploaded(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal uids() As String) As <System.Xml.Serialization.XmlElementAttribute("result")> InstallResponse
            ' The String array is passed as the single argument, just as the FileInstaller array
            ' is in installApplications.
            Dim results() As Object = Me.Invoke("installApplications_uploaded", New Object() {uids})
            Return CType(results(0),InstallResponse)
        End Function
        
        Public Overloads Sub installApplications_uploadedAsync(ByVal uids() As String)
            Me.installApplications_uploadedAsync(uids, Nothing)
        End Sub
        
        Public Overloads Sub installApplications_uploadedAsync(ByVal uids() As String, ByVal userState As Object)
            If (Me.installApplications_uploadedOperationCompleted Is Nothing) Then
                Me.installApplications_uploadedOperationCompleted = AddressOf Me.OninstallApplications_uploadedOperationCompleted
            End If
            ' Same one-argument wrapping as the blocking call. The reply is routed to
            ' OninstallApplications_uploadedOperationCompleted.
            Me.InvokeAsync("installApplications_uploaded", New Object() {uids}, Me.installApplications_uploadedOperationCompleted, userState)
        End Sub
        
        Private Sub OninstallApplications_uploadedOperationCompleted(ByVal arg As Object)
            If (Not (Me.installApplications_uploadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent installApplications_uploadedCompleted(Me, New installApplications_uploadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless operation returning an InstallResponse, with the same request shape as
        ''' installApplications_ready.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("installPortal_update_ready", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function installPortal_update_ready() As <System.Xml.Serialization.XmlElementAttribute("result")> InstallResponse
            Dim results() As Object = Me.Invoke("installPortal_update_ready", New Object(-1) {})
            Return CType(results(0),InstallResponse)
        End Function
        
        Public Overloads Sub installPortal_update_readyAsync()
            Me.installPortal_update_readyAsync(Nothing)
        End Sub
        
        Public Overloads Sub installPortal_update_readyAsync(ByVal userState As Object)
            If (Me.installPortal_update_readyOperationCompleted Is Nothing) Then
                Me.installPortal_update_readyOperationCompleted = AddressOf Me.OninstallPortal_update_readyOperationCompleted
            End If
            ' Started with an empty argument array. Completion is delivered by the shared
            ' installPortal_update_readyOperationCompleted delegate.
            Me.InvokeAsync("installPortal_update_ready", New Object(-1) {}, Me.installPortal_update_readyOperationCompleted, userState)
        End Sub
        
        Private Sub OninstallPortal_update_readyOperationCompleted(ByVal arg As Object)
            If (Not (Me.installPortal_update_readyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent installPortal_update_readyCompleted(Me, New installPortal_update_readyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike installApplications_uploaded, this takes one uid string rather than an array, so
        ''' it is sent as a plain child element instead of a list of items.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("installPortal_update_uploaded", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function installPortal_update_uploaded(ByVal uid As String) As <System.Xml.Serialization.XmlElementAttribute("result")> InstallResponse
            ' The single uid is the only element of the argument array.
            Dim results() As Object = Me.Invoke("installPortal_update_uploaded", New Object() {uid})
            Return CType(results(0),InstallResponse)
        End Function
        
        Public Overloads Sub installPortal_update_uploadedAsync(ByVal uid As String)
            Me.installPortal_update_uploadedAsync(uid, Nothing)
        End Sub
        
        Public Overloads Sub installPortal_update_uploadedAsync(ByVal uid As String, ByVal userState As Object)
            If (Me.installPortal_update_uploadedOperationCompleted Is Nothing) Then
                Me.installPortal_update_uploadedOperationCompleted = AddressOf Me.OninstallPortal_update_uploadedOperationCompleted
            End If
            ' Same single-string argument as the blocking form. Completion goes through
            ' OninstallPortal_update_uploadedOperationCompleted.
            Me.InvokeAsync("installPortal_update_uploaded", New Object() {uid}, Me.installPortal_update_uploadedOperationCompleted, userState)
        End Sub
        
        Private Sub OninstallPortal_update_uploadedOperationCompleted(ByVal arg As Object)
            If (Not (Me.installPortal_update_uploadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent installPortal_update_uploadedCompleted(Me, New installPortal_update_uploadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' batchSpecified is marked XmlIgnore, so it is never sent itself. The serializer uses it
        ''' as the presence flag for batch: when it is False, the batch element is left out and the
        ''' value of batch has no effect.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("licensesInstall_licenses", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function licensesInstall_licenses(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal files() As File, ByVal batch As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal batchSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The order files, batch, batchSpecified must match the parameter list, because Invoke
            ' matches arguments to parameters by position.
            Dim results() As Object = Me.Invoke("licensesInstall_licenses", New Object() {files, batch, batchSpecified})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub licensesInstall_licensesAsync(ByVal files() As File, ByVal batch As Boolean, ByVal batchSpecified As Boolean)
            ' The async form needs both flags as well. For example, batch True with batchSpecified
            ' False still sends no batch element.
            Me.licensesInstall_licensesAsync(files, batch, batchSpecified, Nothing)
        End Sub
        
        Public Overloads Sub licensesInstall_licensesAsync(ByVal files() As File, ByVal batch As Boolean, ByVal batchSpecified As Boolean, ByVal userState As Object)
            If (Me.licensesInstall_licensesOperationCompleted Is Nothing) Then
                Me.licensesInstall_licensesOperationCompleted = AddressOf Me.OnlicensesInstall_licensesOperationCompleted
            End If
            ' The argument array has the same three-element layout as the blocking call, so the
            ' presence flag is honoured in both paths.
            Me.InvokeAsync("licensesInstall_licenses", New Object() {files, batch, batchSpecified}, Me.licensesInstall_licensesOperationCompleted, userState)
        End Sub
        
        Private Sub OnlicensesInstall_licensesOperationCompleted(ByVal arg As Object)
            If (Not (Me.licensesInstall_licensesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent licensesInstall_licensesCompleted(Me, New licensesInstall_licensesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the same Company array shape as authUser_companies, but the request carries no
        ''' credentials.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_companies", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_companies() As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> Company()
            ' Empty argument array. The reply's result element is unwrapped into Company items.
            Dim results() As Object = Me.Invoke("list_companies", New Object(-1) {})
            Return CType(results(0),Company())
        End Function
        
        Public Overloads Sub list_companiesAsync()
            Me.list_companiesAsync(Nothing)
        End Sub
        
        Public Overloads Sub list_companiesAsync(ByVal userState As Object)
            If (Me.list_companiesOperationCompleted Is Nothing) Then
                Me.list_companiesOperationCompleted = AddressOf Me.Onlist_companiesOperationCompleted
            End If
            ' Completion reaches list_companiesCompleted through the lazily built
            ' list_companiesOperationCompleted delegate.
            Me.InvokeAsync("list_companies", New Object(-1) {}, Me.list_companiesOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_companiesOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_companiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_companiesCompleted(Me, New list_companiesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' company is an Integer, so a value is always sent; there is no presence flag as there is
        ''' for batch. The reply is a plain String array built from item elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_company_branches", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_company_branches(ByVal company As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> String()
            ' The Integer is boxed into the Object array because Invoke takes Object(), and the
            ' serializer writes it back as an integer element.
            Dim results() As Object = Me.Invoke("list_company_branches", New Object() {company})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub list_company_branchesAsync(ByVal company As Integer)
            Me.list_company_branchesAsync(company, Nothing)
        End Sub
        
        Public Overloads Sub list_company_branchesAsync(ByVal company As Integer, ByVal userState As Object)
            If (Me.list_company_branchesOperationCompleted Is Nothing) Then
                Me.list_company_branchesOperationCompleted = AddressOf Me.Onlist_company_branchesOperationCompleted
            End If
            ' Same single boxed Integer argument as the blocking call.
            Me.InvokeAsync("list_company_branches", New Object() {company}, Me.list_company_branchesOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_company_branchesOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_company_branchesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_company_branchesCompleted(Me, New list_company_branchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request and reply shape as list_company_branches: an Integer company in, a String
        ''' array out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_company_groups", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_company_groups(ByVal company As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> String()
            Dim results() As Object = Me.Invoke("list_company_groups", New Object() {company})
            ' The cast assumes the result element holds string items. A missing result gives
            ' Nothing rather than an empty array.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub list_company_groupsAsync(ByVal company As Integer)
            Me.list_company_groupsAsync(company, Nothing)
        End Sub
        
        Public Overloads Sub list_company_groupsAsync(ByVal company As Integer, ByVal userState As Object)
            If (Me.list_company_groupsOperationCompleted Is Nothing) Then
                Me.list_company_groupsOperationCompleted = AddressOf Me.Onlist_company_groupsOperationCompleted
            End If
            ' Completion for this operation is delivered through list_company_groupsCompleted.
            Me.InvokeAsync("list_company_groups", New Object() {company}, Me.list_company_groupsOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_company_groupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_company_groupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_company_groupsCompleted(Me, New list_company_groupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Third operation with the Integer company in, String array out shape, alongside branches
        ''' and groups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_company_offices", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_company_offices(ByVal company As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> String()
            Dim results() As Object = Me.Invoke("list_company_offices", New Object() {company})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub list_company_officesAsync(ByVal company As Integer)
            Me.list_company_officesAsync(company, Nothing)
        End Sub
        
        Public Overloads Sub list_company_officesAsync(ByVal company As Integer, ByVal userState As Object)
            If (Me.list_company_officesOperationCompleted Is Nothing) Then
                Me.list_company_officesOperationCompleted = AddressOf Me.Onlist_company_officesOperationCompleted
            End If
            ' Same boxed Integer argument. The reply is routed to
            ' Onlist_company_officesOperationCompleted.
            Me.InvokeAsync("list_company_offices", New Object() {company}, Me.list_company_officesOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_company_officesOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_company_officesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_company_officesCompleted(Me, New list_company_officesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless list whose items are deserialized as PortalGroup objects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_portal_groups", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_portal_groups() As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> PortalGroup()
            Dim results() As Object = Me.Invoke("list_portal_groups", New Object(-1) {})
            Return CType(results(0),PortalGroup())
        End Function
        
        Public Overloads Sub list_portal_groupsAsync()
            Me.list_portal_groupsAsync(Nothing)
        End Sub
        
        Public Overloads Sub list_portal_groupsAsync(ByVal userState As Object)
            If (Me.list_portal_groupsOperationCompleted Is Nothing) Then
                Me.list_portal_groupsOperationCompleted = AddressOf Me.Onlist_portal_groupsOperationCompleted
            End If
            ' The empty argument array matches the parameterless blocking call.
            Me.InvokeAsync("list_portal_groups", New Object(-1) {}, Me.list_portal_groupsOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_portal_groupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_portal_groupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_portal_groupsCompleted(Me, New list_portal_groupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless list whose items are deserialized as User objects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("list_users", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function list_users() As <System.Xml.Serialization.XmlArrayItemAttribute("item"),  _
            System.Xml.Serialization.XmlArrayAttribute("result")> User()
            Dim results() As Object = Me.Invoke("list_users", New Object(-1) {})
            Return CType(results(0),User())
        End Function
        
        Public Overloads Sub list_usersAsync()
            Me.list_usersAsync(Nothing)
        End Sub
        
        Public Overloads Sub list_usersAsync(ByVal userState As Object)
            If (Me.list_usersOperationCompleted Is Nothing) Then
                Me.list_usersOperationCompleted = AddressOf Me.Onlist_usersOperationCompleted
            End If
            ' The reply reaches list_usersCompleted through the shared delegate.
            Me.InvokeAsync("list_users", New Object(-1) {}, Me.list_usersOperationCompleted, userState)
        End Sub
        
        Private Sub Onlist_usersOperationCompleted(ByVal arg As Object)
            If (Not (Me.list_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent list_usersCompleted(Me, New list_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes five strings, sent in the order username, api_key, id_azienda, menu_code,
        ''' open_mode. The reply is a ResponseApiServices.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ssoCreate_token", RequestNamespace:="http://www.solradex.com/webservices/admin/types", ResponseNamespace:="http://www.solradex.com/webservices/admin/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ssoCreate_token(ByVal username As String, ByVal api_key As String, ByVal id_azienda As String, ByVal menu_code As String, ByVal open_mode As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' All five parameters are String, so two swapped arguments still compile. The order in
            ' this array must therefore match the parameter list exactly.
            Dim results() As Object = Me.Invoke("ssoCreate_token", New Object() {username, api_key, id_azienda, menu_code, open_mode})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        Public Overloads Sub ssoCreate_tokenAsync(ByVal username As String, ByVal api_key As String, ByVal id_azienda As String, ByVal menu_code As String, ByVal open_mode As String)
            Me.ssoCreate_tokenAsync(username, api_key, id_azienda, menu_code, open_mode, Nothing)
        End Sub
        
        Public Overloads Sub ssoCreate_tokenAsync(ByVal username As String, ByVal api_key As String, ByVal id_azienda As String, ByVal menu_code As String, ByVal open_mode As String, ByVal userState As Object)
            If (Me.ssoCreate_tokenOperationCompleted Is Nothing) Then
                Me.ssoCreate_tokenOperationCompleted = AddressOf Me.OnssoCreate_tokenOperationCompleted
            End If
            ' The async form sends the same five values in the same order as the blocking call.
            Me.InvokeAsync("ssoCreate_token", New Object() {username, api_key, id_azienda, menu_code, open_mode}, Me.ssoCreate_tokenOperationCompleted, userState)
        End Sub
        
        Private Sub OnssoCreate_tokenOperationCompleted(ByVal arg As Object)
            If (Not (Me.ssoCreate_tokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The ResponseApiServices reply is delivered to ssoCreate_tokenCompleted
                ' subscribers with the caller's userState.
                RaiseEvent ssoCreate_tokenCompleted(Me, New ssoCreate_tokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base CancelAsync but only forwards to it. The async call started with
        ''' the same userState completes as cancelled, and its completed event reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Reports whether url names a service on this machine on a port of 1024 or higher. Nothing
        ''' or an empty string gives False. Otherwise the string is parsed, and True requires both
        ''' the port condition and the host name localhost in any letter case.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed string, so only
            ' absolute URLs get past this line.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Examples: host LOCALHOST with port 8080 gives True. The same host with no port takes
            ' the scheme default, 80 for http, which is below 1024, so it gives False. A loopback
            ' IP address fails because only the host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Envelope returned by several operations, holding a status with its presence flag, two
    ''' optional DataObject payloads and a list of messages. The serializer fills it through the
    ''' public properties, so they must stay read-write.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ResponseApiServices
        
        ''' <summary>
        ''' data and ex_values share the DataObject shape, an item list, and are left Nothing when
        ''' the reply omits them.
        ''' </summary>
        Private dataField As DataObject
        
        Private ex_valuesField As DataObject
        
        ''' <summary>
        ''' Backing array for messages. It stays Nothing when the reply has no messages element.
        ''' </summary>
        Private messagesField() As Message
        
        ''' <summary>
        ''' status defaults to 0, so a received 0 and an absent status look the same unless
        ''' statusSpecified is checked.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' Backing field for statusSpecified. The serializer sets it to True when the reply
        ''' contains a status element.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        Public Property data() As DataObject
            Get
                Return Me.dataField
            End Get
            Set
                Me.dataField = value
            End Set
        End Property
        
        Public Property ex_values() As DataObject
            Get
                Return Me.ex_valuesField
            End Get
            Set
                Me.ex_valuesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Message entries may be nil and carry no namespace. A nil entry becomes Nothing in the
        ''' array, so loops over messages need a null check per element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=true, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messages() As Message()
            Get
                Return Me.messagesField
            End Get
            Set
                Me.messagesField = value
            End Set
        End Property
        
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag off the wire. Under the serializer's Specified convention,
        ''' setting it False before sending drops the status element, and after reading it is True
        ''' only when status was present. For example, a reply without status leaves status at 0 and
        ''' statusSpecified False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wrapper around a list of DataItem entries, used for both the data and ex_values payloads of
    ''' ResponseApiServices.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataObject
        
        Private itemsField() As DataItem
        
        ''' <summary>
        ''' Follows the same nillable, unqualified item convention as messages. A nil item becomes
        ''' Nothing, an empty wrapper element gives an empty array, and a missing wrapper leaves
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=true, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property items() As DataItem()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
    End Class
    
End Namespace
