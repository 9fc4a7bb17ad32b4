' Provides a SOAP client for a remote report service together with the XML request types for its
' buyReport call. ThreeStepWS exposes six operations, each as a blocking method that sends one
' request object and casts the first reply part, plus a pair of async overloads that queue the
' call and later raise a matching Completed event through a callback delegate created on first
' use. The endpoint comes from application settings at construction, and a private flag records
' whether UseDefaultCredentials was chosen by the caller, so that moving from a localhost
' high-port URL to another host can undo credentials the class switched on by itself. buyReport
' and buyReportParams form the buyReport request body, where XML attributes decide for each member
' whether it is sent, sent as nil, or left out.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace it.lince.wscorp
    
    ''' <summary>
    ''' The XmlInclude attributes register result and signedObject with the serializer so those
    ''' derived types can be read or written where a base type is declared in a message. The binding
    ''' name and namespace tie every operation below to one service binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ThreeStepWSBinding", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(result)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(signedObject))>  _
    Public Class ThreeStepWS
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One callback delegate per operation, each left Nothing until the first async call of
        ''' that operation and then reused by every later call, so repeated async calls share one
        ''' delegate instead of creating new ones.
        ''' </summary>
        Private buyReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private professionalAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private retrieveCompanyProductsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private retrievePersonProductsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private searchCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private searchPersonOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials, or when the constructor found a
        ''' non-local endpoint. The Url setter reads it to decide whether credentials that were
        ''' switched on automatically may be switched off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Assigns the endpoint from settings through the shadowed Url property, so the localhost
        ''' check in that setter already runs during construction.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.BradeFen.My.MySettings.Default.BradeFen_it_lince_wscorp_ThreeStepWS
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed setter sets the explicit flag to True, so the next
                ' line has to come after it to mark the credentials as automatic; swapping the two
                ' lines would leave them on even after the Url moves to another host.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint is treated as an explicit choice, which keeps any later Url
                ' change from touching UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old URL is read from the base before it is replaced. Credentials are dropped
                ' only when all three hold: the old URL is localhost on a port of 1024 or higher,
                ' the caller never set them, and the new URL is not such a local one. For example,
                ' a settings URL on localhost port 8080 followed by a switch to a remote host
                ' turns default credentials off, but not if the caller assigned
                ' UseDefaultCredentials in between.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False and a
                    ' later switch back and forth is still handled the same way.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even one that repeats the current value, counts as a caller choice and
        ''' stops the Url setter from changing credentials afterwards.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised once per async call through the callback handed to
        ''' InvokeAsync, after a reply, a fault or a cancellation.
        ''' </summary>
        Public Event buyReportCompleted As buyReportCompletedEventHandler
        
        Public Event professionalAccountCompleted As professionalAccountCompletedEventHandler
        
        Public Event retrieveCompanyProductsCompleted As retrieveCompanyProductsCompletedEventHandler
        
        Public Event retrievePersonProductsCompleted As retrievePersonProductsCompletedEventHandler
        
        Public Event searchCompanyCompleted As searchCompanyCompletedEventHandler
        
        Public Event searchPersonCompleted As searchPersonCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function buyReport(<System.Xml.Serialization.XmlElementAttribute("buyReport", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal buyReport1 As buyReport) As <System.Xml.Serialization.XmlElementAttribute("buyReportResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> buyReportResponse
            ' With the bare parameter style the request object is serialized as the whole SOAP
            ' body element. Invoke returns the reply parts with the response object at index 0,
            ' and a SOAP fault is thrown from Invoke as an exception rather than returned.
            Dim results() As Object = Me.Invoke("buyReport", New Object() {buyReport1})
            Return CType(results(0),buyReportResponse)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so handlers of buyReportCompleted receive Nothing in
        ''' UserState and cannot tell such calls apart.
        ''' </summary>
        Public Overloads Sub buyReportAsync(ByVal buyReport1 As buyReport)
            Me.buyReportAsync(buyReport1, Nothing)
        End Sub
        
        Public Overloads Sub buyReportAsync(ByVal buyReport1 As buyReport, ByVal userState As Object)
            ' Creates the callback only on the first async call; every later call passes the same
            ' delegate.
            If (Me.buyReportOperationCompleted Is Nothing) Then
                Me.buyReportOperationCompleted = AddressOf Me.OnbuyReportOperationCompleted
            End If
            ' Returns at once; the outcome arrives later in OnbuyReportOperationCompleted, with
            ' userState passed back unchanged.
            Me.InvokeAsync("buyReport", New Object() {buyReport1}, Me.buyReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnbuyReportOperationCompleted(ByVal arg As Object)
            ' buyReportCompletedEvent is the event's hidden backing field, so no event args are
            ' built when no handler is attached. The argument is the InvokeCompletedEventArgs
            ' produced by the base class, and its Results, Error, Cancelled and UserState are
            ' handed to the operation's own args type.
            If (Not (Me.buyReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent buyReportCompleted(Me, New buyReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function professionalAccount(<System.Xml.Serialization.XmlElementAttribute("professionalAccount", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal professionalAccount1 As professionalAccount) As <System.Xml.Serialization.XmlElementAttribute("professionalAccountResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> professionalAccountResponse
            Dim results() As Object = Me.Invoke("professionalAccount", New Object() {professionalAccount1})
            ' If the reply part at index 0 is Nothing, CType returns Nothing instead of throwing,
            ' so callers should test the response before using it.
            Return CType(results(0),professionalAccountResponse)
        End Function
        
        Public Overloads Sub professionalAccountAsync(ByVal professionalAccount1 As professionalAccount)
            Me.professionalAccountAsync(professionalAccount1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy-callback pattern as buyReportAsync, with its own delegate field
        ''' and event.
        ''' </summary>
        Public Overloads Sub professionalAccountAsync(ByVal professionalAccount1 As professionalAccount, ByVal userState As Object)
            If (Me.professionalAccountOperationCompleted Is Nothing) Then
                Me.professionalAccountOperationCompleted = AddressOf Me.OnprofessionalAccountOperationCompleted
            End If
            Me.InvokeAsync("professionalAccount", New Object() {professionalAccount1}, Me.professionalAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnprofessionalAccountOperationCompleted(ByVal arg As Object)
            If (Not (Me.professionalAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Me is passed as sender, so one handler can serve several client instances and
                ' still tell them apart.
                RaiseEvent professionalAccountCompleted(Me, New professionalAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function retrieveCompanyProducts(<System.Xml.Serialization.XmlElementAttribute("retrieveCompanyProducts", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal retrieveCompanyProducts1 As retrieveCompanyProducts) As <System.Xml.Serialization.XmlElementAttribute("retrieveCompanyProductsResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> retrieveCompanyProductsResponse
            ' Same request and reply handling as buyReport; only the operation name, request type
            ' and response type differ.
            Dim results() As Object = Me.Invoke("retrieveCompanyProducts", New Object() {retrieveCompanyProducts1})
            Return CType(results(0),retrieveCompanyProductsResponse)
        End Function
        
        Public Overloads Sub retrieveCompanyProductsAsync(ByVal retrieveCompanyProducts1 As retrieveCompanyProducts)
            Me.retrieveCompanyProductsAsync(retrieveCompanyProducts1, Nothing)
        End Sub
        
        Public Overloads Sub retrieveCompanyProductsAsync(ByVal retrieveCompanyProducts1 As retrieveCompanyProducts, ByVal userState As Object)
            If (Me.retrieveCompanyProductsOperationCompleted Is Nothing) Then
                Me.retrieveCompanyProductsOperationCompleted = AddressOf Me.OnretrieveCompanyProductsOperationCompleted
            End If
            ' The operation name passed here has to match the SOAP method this class declares,
            ' because the base class looks the method up by that name.
            Me.InvokeAsync("retrieveCompanyProducts", New Object() {retrieveCompanyProducts1}, Me.retrieveCompanyProductsOperationCompleted, userState)
        End Sub
        
        Private Sub OnretrieveCompanyProductsOperationCompleted(ByVal arg As Object)
            If (Not (Me.retrieveCompanyProductsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent retrieveCompanyProductsCompleted(Me, New retrieveCompanyProductsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function retrievePersonProducts(<System.Xml.Serialization.XmlElementAttribute("retrievePersonProducts", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal retrievePersonProducts1 As retrievePersonProducts) As <System.Xml.Serialization.XmlElementAttribute("retrievePersonProductsResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> retrievePersonProductsResponse
            ' Blocks the calling thread until the reply or a fault arrives.
            Dim results() As Object = Me.Invoke("retrievePersonProducts", New Object() {retrievePersonProducts1})
            Return CType(results(0),retrievePersonProductsResponse)
        End Function
        
        Public Overloads Sub retrievePersonProductsAsync(ByVal retrievePersonProducts1 As retrievePersonProducts)
            Me.retrievePersonProductsAsync(retrievePersonProducts1, Nothing)
        End Sub
        
        Public Overloads Sub retrievePersonProductsAsync(ByVal retrievePersonProducts1 As retrievePersonProducts, ByVal userState As Object)
            If (Me.retrievePersonProductsOperationCompleted Is Nothing) Then
                Me.retrievePersonProductsOperationCompleted = AddressOf Me.OnretrievePersonProductsOperationCompleted
            End If
            Me.InvokeAsync("retrievePersonProducts", New Object() {retrievePersonProducts1}, Me.retrievePersonProductsOperationCompleted, userState)
        End Sub
        
        Private Sub OnretrievePersonProductsOperationCompleted(ByVal arg As Object)
            If (Not (Me.retrievePersonProductsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler is called only after the reply, a fault or a cancellation has been
                ' recorded in the args.
                RaiseEvent retrievePersonProductsCompleted(Me, New retrievePersonProductsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function searchCompany(<System.Xml.Serialization.XmlElementAttribute("searchCompany", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal searchCompany1 As searchCompany) As <System.Xml.Serialization.XmlElementAttribute("searchCompanyResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> searchCompanyResponse
            ' Blocking call with the same cast rule as the other operations: a reply of another
            ' type makes CType throw InvalidCastException.
            Dim results() As Object = Me.Invoke("searchCompany", New Object() {searchCompany1})
            Return CType(results(0),searchCompanyResponse)
        End Function
        
        Public Overloads Sub searchCompanyAsync(ByVal searchCompany1 As searchCompany)
            Me.searchCompanyAsync(searchCompany1, Nothing)
        End Sub
        
        Public Overloads Sub searchCompanyAsync(ByVal searchCompany1 As searchCompany, ByVal userState As Object)
            If (Me.searchCompanyOperationCompleted Is Nothing) Then
                Me.searchCompanyOperationCompleted = AddressOf Me.OnsearchCompanyOperationCompleted
            End If
            ' Several async searches may be queued with different userState values; each
            ' completion raises searchCompanyCompleted once with its own state.
            Me.InvokeAsync("searchCompany", New Object() {searchCompany1}, Me.searchCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OnsearchCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.searchCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent searchCompanyCompleted(Me, New searchCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function searchPerson(<System.Xml.Serialization.XmlElementAttribute("searchPerson", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> ByVal searchPerson1 As searchPerson) As <System.Xml.Serialization.XmlElementAttribute("searchPersonResponse", [Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")> searchPersonResponse
            ' Sends searchPerson as the bare body element and returns the first reply part cast to
            ' searchPersonResponse.
            Dim results() As Object = Me.Invoke("searchPerson", New Object() {searchPerson1})
            Return CType(results(0),searchPersonResponse)
        End Function
        
        Public Overloads Sub searchPersonAsync(ByVal searchPerson1 As searchPerson)
            Me.searchPersonAsync(searchPerson1, Nothing)
        End Sub
        
        Public Overloads Sub searchPersonAsync(ByVal searchPerson1 As searchPerson, ByVal userState As Object)
            If (Me.searchPersonOperationCompleted Is Nothing) Then
                Me.searchPersonOperationCompleted = AddressOf Me.OnsearchPersonOperationCompleted
            End If
            Me.InvokeAsync("searchPerson", New Object() {searchPerson1}, Me.searchPersonOperationCompleted, userState)
        End Sub
        
        Private Sub OnsearchPersonOperationCompleted(ByVal arg As Object)
            ' Reached through the shared searchPerson callback for every async searchPerson call,
            ' whatever userState it was started with.
            If (Not (Me.searchPersonCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent searchPersonCompleted(Me, New searchPersonCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which aborts the pending call started with the same userState;
        ''' that call's Completed event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL counts as not local without being parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws on a relative or malformed string, so a bad endpoint
            ' fails in the constructor or in the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only the host name localhost, in any letter case, on a port of 1024 or higher counts
            ' as local. For example, localhost on port 8080 gives True, localhost on the default
            ' HTTP port 80 gives False, and a loopback address written as digits gives False,
            ' because only the host text is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request body for the buyReport operation, holding one unqualified buyReportParams child.
    ''' Since that element has no IsNullable flag, leaving it as Nothing omits it from the message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>  _
    Public Class buyReport
        
        Private buyReportParamsField As buyReportParams
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property buyReportParams() As buyReportParams
            Get
                Return Me.buyReportParamsField
            End Get
            Set
                Me.buyReportParamsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Parameters of one report purchase. Most members are marked IsNullable, so leaving them as
    ''' Nothing still sends the element with xsi:nil set, while product and fullTranslation follow
    ''' other rules noted below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.lince.it/WSCorporate_1/ThreeStepService")>  _
    Public Class buyReportParams
        
        Private companyField As company
        
        Private personField As person
        
        Private productField As product
        
        ''' <summary>
        ''' Each array item is written as its own sibling subProducts element, with no wrapping
        ''' element around the list.
        ''' </summary>
        Private subProductsField() As product
        
        ''' <summary>
        ''' Nullable value types let the serializer write nil for an unset enum or number instead of
        ''' sending its default value.
        ''' </summary>
        Private deliveryChannelField As System.Nullable(Of deliveryChannel)
        
        Private reasonField As System.Nullable(Of enquiryReason)
        
        Private requestedCreditField As System.Nullable(Of Long)
        
        Private urgencyField As System.Nullable(Of Integer)
        
        Private languageField As System.Nullable(Of language)
        
        ''' <summary>
        ''' A plain Boolean cannot be Nothing, so whether it is sent depends on
        ''' fullTranslationFieldSpecified: the serializer writes the element only when that flag is
        ''' True and sets the flag when it reads the element. Setting fullTranslation without also
        ''' setting fullTranslationSpecified to True sends nothing.
        ''' </summary>
        Private fullTranslationField As Boolean
        
        Private fullTranslationFieldSpecified As Boolean
        
        Private userNotesField As String
        
        Private userReferenceField As String
        
        Private mailField As String
        
        Private professionalProductField As professionalProduct
        
        ''' <summary>
        ''' When Nothing, the element is still sent and marked nil, so the service receives an
        ''' explicit null rather than a missing field.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property company() As company
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property person() As person
            Get
                Return Me.personField
            End Get
            Set
                Me.personField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without IsNullable, a product left as Nothing is left out of the message entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property product() As product
            Get
                Return Me.productField
            End Get
            Set
                Me.productField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The explicit element name keeps each array item named subProducts on the wire,
        ''' independent of the item type name.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("subProducts", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property subProducts() As product()
            Get
                Return Me.subProductsField
            End Get
            Set
                Me.subProductsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property deliveryChannel() As System.Nullable(Of deliveryChannel)
            Get
                Return Me.deliveryChannelField
            End Get
            Set
                Me.deliveryChannelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reason() As System.Nullable(Of enquiryReason)
            Get
                Return Me.reasonField
            End Get
            Set
                Me.reasonField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Long serializes as a 64-bit xs:long, so values beyond the Integer range are carried
        ''' intact.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requestedCredit() As System.Nullable(Of Long)
            Get
                Return Me.requestedCreditField
            End Get
            Set
                Me.requestedCreditField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property urgency() As System.Nullable(Of Integer)
            Get
                Return Me.urgencyField
            End Get
            Set
                Me.urgencyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property language() As System.Nullable(Of language)
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fullTranslation() As Boolean
            Get
                Return Me.fullTranslationField
            End Get
            Set
                Me.fullTranslationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself; the serializer pairs it with
        ''' fullTranslation by name alone, so renaming either property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fullTranslationSpecified() As Boolean
            Get
                Return Me.fullTranslationFieldSpecified
            End Get
            Set
                Me.fullTranslationFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing value here is sent as a nil element, not dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property userNotes() As String
            Get
                Return Me.userNotesField
            End Get
            Set
                Me.userNotesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property userReference() As String
            Get
                Return Me.userReferenceField
            End Get
            Set
                Me.userReferenceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property mail() As String
            Get
                Return Me.mailField
            End Get
            Set
                Me.mailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like company and person, this is sent as nil when Nothing, so the service sees the
        ''' element even when no professional product is given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property professionalProduct() As professionalProduct
            Get
                Return Me.professionalProductField
            End Get
            Set
                Me.professionalProductField = value
            End Set
        End Property
    End Class
    
End Namespace
