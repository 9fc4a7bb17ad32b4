' Wraps a remote report service as a SOAP client over the WSE 3 client protocol, and defines the
' XML-serializable request types it sends. Each of the three operations has a blocking method and
' a pair of async overloads. The blocking method calls Invoke and casts the first result. The
' async overloads call InvokeAsync with a cached callback that turns the raw completion arguments
' into a typed event. The constructor loads the endpoint from application settings. The Url and
' UseDefaultCredentials properties share a flag, so credentials switched on automatically for a
' local endpoint are dropped when the URL moves elsewhere. The request types nest a wrapper around
' a bag of optional filter values.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports Microsoft.Web.Services3

Namespace it.lince.wscorp.RetrieveReportWS
    
    ''' <summary>
    ''' The binding attribute ties every SOAP method below to the named service binding. XmlInclude
    ''' makes the serializer aware of retrieveReportResult, so that type can be read or written
    ''' where a base type is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RetrieveReportWSBinding", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(retrieveReportResult))>  _
    Public Class RetrieveReportWS
        Inherits Microsoft.Web.Services3.WebServicesClientProtocol
        
        ''' <summary>
        ''' Each completion callback is built on the first async call of its operation and reused
        ''' for later calls.
        ''' </summary>
        Private queryRequestDbOperationCompleted As System.Threading.SendOrPostCallback
        
        Private queryRequestDbExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private retrieveReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor has switched on default credentials by itself for a
        ''' local endpoint. Any explicit assignment, or a non-local URL at construction, sets it to
        ''' true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter. IsLocalFileSystemWebService builds a
            ' System.Uri, so a settings value that is not an absolute URI makes construction
            ' throw.
            Me.Url = My.MySettings.Default.BradeFen_it_lince_ws_corp_RetrieveReport_RetrieveReportWS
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
                ' The old URL is tested before it is replaced. Credentials are cleared only when
                ' moving from a local endpoint to a non-local one while they are still automatic.
                ' Moving back to a local URL does not switch them on again.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays false and later URL
                    ' changes keep following the same rule.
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
                MyBase.UseDefaultCredentials = value
                ' Any explicit value, True or False, counts as the caller's choice, so later Url
                ' changes leave credentials untouched.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised when the matching async call finishes, including on failure or cancellation.
        ''' Subscribers get the error, cancel state and userState through the event args.
        ''' </summary>
        Public Event queryRequestDbCompleted As queryRequestDbCompletedEventHandler
        
        Public Event queryRequestDbExtendedCompleted As queryRequestDbExtendedCompletedEventHandler
        
        Public Event retrieveReportCompleted As retrieveReportCompletedEventHandler
        
        ''' <summary>
        ''' Literal use with the bare parameter style sends the request object itself as the body
        ''' element. The response element is read as an array of requestCodes items and becomes a
        ''' Long array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function queryRequestDb(<System.Xml.Serialization.XmlElementAttribute("queryRequestDb", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")> ByVal queryRequestDb1 As queryRequestDb) As <System.Xml.Serialization.XmlArrayAttribute("queryRequestDbResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService"), System.Xml.Serialization.XmlArrayItemAttribute("requestCodes", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> Long()
            ' Invoke serializes the request, posts it and deserializes the reply. Element 0 of the
            ' returned array holds the return value.
            Dim results() As Object = Me.Invoke("queryRequestDb", New Object() {queryRequestDb1})
            Return CType(results(0),Long())
        End Function
        
        Public Overloads Sub queryRequestDbAsync(ByVal queryRequestDb1 As queryRequestDb)
            Me.queryRequestDbAsync(queryRequestDb1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The single-argument overload lands here with a Nothing userState.
        ''' </summary>
        Public Overloads Sub queryRequestDbAsync(ByVal queryRequestDb1 As queryRequestDb, ByVal userState As Object)
            If (Me.queryRequestDbOperationCompleted Is Nothing) Then
                Me.queryRequestDbOperationCompleted = AddressOf Me.OnqueryRequestDbOperationCompleted
            End If
            ' userState is handed back in the completion event args, and it is the key CancelAsync
            ' uses to find this call.
            Me.InvokeAsync("queryRequestDb", New Object() {queryRequestDb1}, Me.queryRequestDbOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked through the SendOrPostCallback given to InvokeAsync, so it runs on the
        ''' synchronization context captured when the call started.
        ''' </summary>
        Private Sub OnqueryRequestDbOperationCompleted(ByVal arg As Object)
            ' queryRequestDbCompletedEvent is the hidden delegate field behind the event. When
            ' nobody has subscribed, the completion is dropped without building any args.
            If (Not (Me.queryRequestDbCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array goes to the typed args together with any error, so a
                ' failed call still reaches subscribers instead of throwing here.
                RaiseEvent queryRequestDbCompleted(Me, New queryRequestDbCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same calling pattern as queryRequestDb, but the reply is one response element mapped to
        ''' queryRequestDbExtendedResponse rather than a bare array of codes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function queryRequestDbExtended(<System.Xml.Serialization.XmlElementAttribute("queryRequestDbExtended", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")> ByVal queryRequestDbExtended1 As queryRequestDbExtended) As <System.Xml.Serialization.XmlElementAttribute("queryRequestDbExtendedResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")> queryRequestDbExtendedResponse
            ' A reply that fails to deserialize, or a SOAP fault, surfaces as an exception from
            ' Invoke. The async path reports it through the event's error instead.
            Dim results() As Object = Me.Invoke("queryRequestDbExtended", New Object() {queryRequestDbExtended1})
            Return CType(results(0),queryRequestDbExtendedResponse)
        End Function
        
        Public Overloads Sub queryRequestDbExtendedAsync(ByVal queryRequestDbExtended1 As queryRequestDbExtended)
            Me.queryRequestDbExtendedAsync(queryRequestDbExtended1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Mirrors the queryRequestDb async path, with its own cached callback and event.
        ''' </summary>
        Public Overloads Sub queryRequestDbExtendedAsync(ByVal queryRequestDbExtended1 As queryRequestDbExtended, ByVal userState As Object)
            If (Me.queryRequestDbExtendedOperationCompleted Is Nothing) Then
                Me.queryRequestDbExtendedOperationCompleted = AddressOf Me.OnqueryRequestDbExtendedOperationCompleted
            End If
            Me.InvokeAsync("queryRequestDbExtended", New Object() {queryRequestDbExtended1}, Me.queryRequestDbExtendedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Returns early, and raises nothing, when queryRequestDbExtendedCompleted has no handlers.
        ''' </summary>
        Private Sub OnqueryRequestDbExtendedOperationCompleted(ByVal arg As Object)
            If (Not (Me.queryRequestDbExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent queryRequestDbExtendedCompleted(Me, New queryRequestDbExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches a report. Request and reply are each a single bare element in the service
        ''' namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function retrieveReport(<System.Xml.Serialization.XmlElementAttribute("retrieveReport", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")> ByVal retrieveReport1 As retrieveReport) As <System.Xml.Serialization.XmlElementAttribute("retrieveReportResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")> retrieveReportResponse
            Dim results() As Object = Me.Invoke("retrieveReport", New Object() {retrieveReport1})
            Return CType(results(0),retrieveReportResponse)
        End Function
        
        Public Overloads Sub retrieveReportAsync(ByVal retrieveReport1 As retrieveReport)
            Me.retrieveReportAsync(retrieveReport1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the same userState and callback rules as the other async methods, with
        ''' retrieveReportCompleted as its event.
        ''' </summary>
        Public Overloads Sub retrieveReportAsync(ByVal retrieveReport1 As retrieveReport, ByVal userState As Object)
            If (Me.retrieveReportOperationCompleted Is Nothing) Then
                Me.retrieveReportOperationCompleted = AddressOf Me.OnretrieveReportOperationCompleted
            End If
            Me.InvokeAsync("retrieveReport", New Object() {retrieveReport1}, Me.retrieveReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same dispatch rule as the other completion handlers: the typed event is raised only when
        ''' it has subscribers.
        ''' </summary>
        Private Sub OnretrieveReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.retrieveReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent retrieveReportCompleted(Me, New retrieveReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base protocol, which cancels the pending call registered under
        ''' userState. That call's completion then reports Cancelled through its event.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a non-empty string that is not an absolute URI.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request wrapper for queryRequestDb. Its only content is the queryDbParams child element,
    ''' written without a namespace prefix because of the Unqualified form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1009"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>  _
    Public Class queryRequestDb
        
        ''' <summary>
        ''' When this is Nothing the element is left out, because the attribute does not set
        ''' IsNullable.
        ''' </summary>
        Private queryDbParamsField As queryRequestParameters
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property queryDbParams() As queryRequestParameters
            Get
                Return Me.queryDbParamsField
            End Get
            Set
                Me.queryDbParamsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filter values for a database query. Members marked IsNullable=true are written as an element
    ''' with xsi:nil when they hold Nothing, rather than being omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1009"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/RetrieveReportService")>  _
    Public Class queryRequestParameters
        
        Private dataBaseQueryFilterField As dataBaseQueryFilter
        
        Private companyNameField As String
        
        Private fiscalCodeField As String
        
        Private vatNumberField As String
        
        Private companyCodeField As System.Nullable(Of Long)
        
        Private personCodeField As System.Nullable(Of Long)
        
        Private referenceField As String
        
        ''' <summary>
        ''' A plain Boolean cannot be Nothing, so whether it is sent depends on
        ''' connectedUsersSpecified.
        ''' </summary>
        Private connectedUsersField As Boolean
        
        ''' <summary>
        ''' Backs connectedUsersSpecified. By the serializer's Specified-suffix convention, the
        ''' connectedUsers element is written only when this is True.
        ''' </summary>
        Private connectedUsersFieldSpecified As Boolean
        
        Private dateToField As System.Nullable(Of Date)
        
        Private dateFromField As System.Nullable(Of Date)
        
        Private checkField As System.Nullable(Of customDbCheck)
        
        ''' <summary>
        ''' Not nullable in the XML sense: a Nothing filter is omitted entirely, unlike the string
        ''' and nullable members below.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dataBaseQueryFilter() As dataBaseQueryFilter
            Get
                Return Me.dataBaseQueryFilterField
            End Get
            Set
                Me.dataBaseQueryFilterField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property fiscalCode() As String
            Get
                Return Me.fiscalCodeField
            End Get
            Set
                Me.fiscalCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property vatNumber() As String
            Get
                Return Me.vatNumberField
            End Get
            Set
                Me.vatNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nullable Long. A value goes out as an integer element, and Nothing goes out as a nil
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property companyCode() As System.Nullable(Of Long)
            Get
                Return Me.companyCodeField
            End Get
            Set
                Me.companyCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property personCode() As System.Nullable(Of Long)
            Get
                Return Me.personCodeField
            End Get
            Set
                Me.personCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent as nil when Nothing. An empty string is sent as an empty element instead.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reference() As String
            Get
                Return Me.referenceField
            End Get
            Set
                Me.referenceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' To send connectedUsers, set connectedUsersSpecified to True as well. Otherwise the value
        ''' is dropped even when it is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property connectedUsers() As Boolean
            Get
                Return Me.connectedUsersField
            End Get
            Set
                Me.connectedUsersField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself. On deserialization the serializer sets
        ''' it to True when the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property connectedUsersSpecified() As Boolean
            Get
                Return Me.connectedUsersFieldSpecified
            End Get
            Set
                Me.connectedUsersFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No ordering between dateFrom and dateTo is checked here. Both are passed through as
        ''' given, nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dateTo() As System.Nullable(Of Date)
            Get
                Return Me.dateToField
            End Get
            Set
                Me.dateToField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dateFrom() As System.Nullable(Of Date)
            Get
                Return Me.dateFromField
            End Get
            Set
                Me.dateFromField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Square brackets let the member keep the name check. It holds a nullable customDbCheck
        ''' value, serialized by its enum name, or nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property [check]() As System.Nullable(Of customDbCheck)
            Get
                Return Me.checkField
            End Get
            Set
                Me.checkField = value
            End Set
        End Property
    End Class
End Namespace
