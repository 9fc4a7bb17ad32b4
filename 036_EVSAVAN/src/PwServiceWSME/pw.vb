' Wraps a remote SOAP service in a client class: each operation sends one named document/literal
' message, built from the parameters in declared order, and hands back the deserialized "result"
' element. Each operation has a blocking function that calls Invoke and casts the first result,
' plus a pair of Async overloads that call InvokeAsync with a callback created on first use, which
' raises the matching Completed event. Every request passes through GetWebRequest, which adds the
' Token field as an HTTP header when it is set. The constructor, the shadowed Url and
' UseDefaultCredentials properties and IsLocalFileSystemWebService share the
' useDefaultCredentialsSetExplicitly flag, so default credentials the constructor switched on for
' a localhost URL are switched off again when the URL moves to another host, unless the caller
' chose them. Option Strict Off lets GetWebRequest store the base WebRequest in an HttpWebRequest
' variable without an explicit cast.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PwServiceWSME
    
    ''' <summary>
    ''' The binding name ties the operations below to pw_Binding. DebuggerStepThrough makes the
    ''' debugger step over these members rather than into them. DesignerCategory "code" makes the
    ''' designer open the class as plain code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="pw_Binding", [Namespace]:="http://www.solradex.com/pw")>  _
    Public Class pw
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Delegate cached for the aggiorna_dsn_procedura callback. It stays Nothing until the
        ''' first Async call creates it and is then reused for later calls. This field and the
        ''' twelve below follow the same pattern, one per operation.
        ''' </summary>
        Private aggiorna_dsn_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private aggiorna_menu_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private carica_dettagli_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private carica_traduzioni_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesAdd_user_to_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesCreate_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesCreate_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesImport_favouritesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesRemove_all_acla_to_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesRemove_all_acla_to_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesSet_acla_to_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private import_servicesSet_acla_to_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private registra_proceduraOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself switched default credentials on because the
        ''' settings URL was local. The constructor sets it True for a non-local URL, and any write
        ''' through the shadowed UseDefaultCredentials property also sets it True. The Url setter
        ''' reads it to decide whether it may switch those credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Read afresh by GetWebRequest on each request, so a change affects every call made after
        ''' it. No check is made on its content here.
        ''' </summary>
        Public Token As String
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the base Url and credentials exist before the
            ' settings value is applied.
            MyBase.New
            ' The URL comes from the application settings. The assignment goes through the
            ' shadowed Url setter. The base Url is still Nothing at this point, so the setter's
            ' local test on the old value is False and the value is simply stored.
            Me.Url = My.MySettings.Default.EVSAVAN_PwServiceWSME_pw
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which turns default credentials on and
                ' also sets the explicit flag True.
                Me.UseDefaultCredentials = true
                ' Must come after the previous line, because the setter has just set the flag
                ' True. Resetting it records that the constructor, not the caller, made this
                ' choice. If the order were swapped, the flag would stay True and the Url setter
                ' would never clear the credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the credentials stay at the base class's value. Because the
                ' flag is True, later Url changes leave them alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must pass: the old URL was local, the caller never set
                ' credentials, and the new URL is not local. Example: built with localhost:8080,
                ' then Url set to a remote host, so credentials are cleared. AndAlso
                ' short-circuits, so the new value is parsed only when the first two tests hold.
                ' Only then can a malformed value throw, leaving the URL unchanged.
                If ((Me.IsLocalFileSystemWebService(MyBase.Url)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written to MyBase so the explicit flag stays False. Moving back to a local
                    ' URL later does not switch the credentials on again, because this setter only
                    ' ever clears them.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned after the test because the test reads the old value through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows: callers typed as the base class bypass this setter, so their writes do not mark
        ''' the choice as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any caller write, even False, marks the choice as explicit. After that, later
                ' Url changes never alter the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event aggiorna_dsn_proceduraCompleted As aggiorna_dsn_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event aggiorna_menu_proceduraCompleted As aggiorna_menu_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event carica_dettagli_proceduraCompleted As carica_dettagli_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event carica_traduzioni_proceduraCompleted As carica_traduzioni_proceduraCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesAdd_user_to_groupCompleted As import_servicesAdd_user_to_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesCreate_groupCompleted As import_servicesCreate_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesCreate_userCompleted As import_servicesCreate_userCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesImport_favouritesCompleted As import_servicesImport_favouritesCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesRemove_all_acla_to_groupCompleted As import_servicesRemove_all_acla_to_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesRemove_all_acla_to_userCompleted As import_servicesRemove_all_acla_to_userCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesSet_acla_to_groupCompleted As import_servicesSet_acla_to_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event import_servicesSet_acla_to_userCompleted As import_servicesSet_acla_to_userCompletedEventHandler
        
        '''<remarks/>
        Public Event registra_proceduraCompleted As registra_proceduraCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("aggiorna_dsn_procedura", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function aggiorna_dsn_procedura(ByVal id_proc As Integer, ByVal dsn As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ReturnDict2
            ' The name passed to Invoke selects this function's SOAP attribute metadata, so it
            ' must equal the function name. The array must list the values in the signature's
            ' order. SOAP faults surface as SoapException and transport failures as WebException,
            ' both thrown to the caller.
            Dim results() As Object = Me.Invoke("aggiorna_dsn_procedura", New Object() {id_proc, dsn})
            ' The first element of the results array holds the "result" element. CType throws
            ' InvalidCastException if it deserialized to another type.
            Return CType(results(0),ReturnDict2)
        End Function
        
        '''<remarks/>
        Public Overloads Sub aggiorna_dsn_proceduraAsync(ByVal id_proc As Integer, ByVal dsn As String)
            ' Passes Nothing as userState, so the Completed handler cannot tell overlapping calls
            ' started this way apart by their UserState.
            Me.aggiorna_dsn_proceduraAsync(id_proc, dsn, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub aggiorna_dsn_proceduraAsync(ByVal id_proc As Integer, ByVal dsn As String, ByVal userState As Object)
            ' The callback delegate is built on the first asynchronous call and kept in the field
            ' for later calls.
            If (Me.aggiorna_dsn_proceduraOperationCompleted Is Nothing) Then
                Me.aggiorna_dsn_proceduraOperationCompleted = AddressOf Me.Onaggiorna_dsn_proceduraOperationCompleted
            End If
            ' Returns at once. The reply reaches the cached delegate through the base class's
            ' AsyncOperation, which posts it to the synchronization context captured here. In a UI
            ' application the event is therefore raised on the calling thread.
            Me.InvokeAsync("aggiorna_dsn_procedura", New Object() {id_proc, dsn}, Me.aggiorna_dsn_proceduraOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per completed asynchronous call, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub Onaggiorna_dsn_proceduraOperationCompleted(ByVal arg As Object)
            ' Tests the backing field VB creates for the event, so no event arguments are built
            ' when nobody has subscribed. The reply is then dropped.
            If (Not (Me.aggiorna_dsn_proceduraCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs here, so this cast matches
                ' what arrives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the outcome on unchanged: Results, Error (any fault or transport
                ' failure), Cancelled, and the caller's UserState.
                RaiseEvent aggiorna_dsn_proceduraCompleted(Me, New aggiorna_dsn_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Protected Overrides Function GetWebRequest(ByVal p_uri As System.Uri) As Net.WebRequest
            ' Called by the base class for each outgoing request, both blocking and asynchronous,
            ' so the header below reaches every operation.
            Dim myRequest As Net.HttpWebRequest
            ' The implicit narrowing needs the base request to be an HttpWebRequest, which it is
            ' for http and https URLs.
            myRequest = MyBase.GetWebRequest(p_uri)
            ' VB string comparison treats Nothing as equal to "", so an unset Token and an empty
            ' Token both leave the header out.
            If (Me.Token  <>  "") Then
                ' The header is added before the SOAP body is written. WebHeaderCollection.Add
                ' throws ArgumentException if Token holds characters that are invalid in a header
                ' value, such as a line break.
                myRequest.Headers.Add("X-TS-TOKEN", Me.Token)
            Else
            End If
            ' Returned so the base class can write the SOAP envelope onto this same request.
            Return myRequest
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("aggiorna_menu_procedura", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function aggiorna_menu_procedura(ByVal id_proc As Integer, ByVal menu As String, ByVal [mod] As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ReturnDict2
            ' The brackets only escape the VB keyword Mod. The parameter is still named mod, so it
            ' is sent as a mod element. Like aggiorna_dsn_procedura, this returns ReturnDict2.
            Dim results() As Object = Me.Invoke("aggiorna_menu_procedura", New Object() {id_proc, menu, [mod]})
            Return CType(results(0),ReturnDict2)
        End Function
        
        '''<remarks/>
        Public Overloads Sub aggiorna_menu_proceduraAsync(ByVal id_proc As Integer, ByVal menu As String, ByVal [mod] As String)
            ' Short overload that forwards with no userState. Calls started this way cannot be
            ' singled out by CancelAsync.
            Me.aggiorna_menu_proceduraAsync(id_proc, menu, [mod], Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub aggiorna_menu_proceduraAsync(ByVal id_proc As Integer, ByVal menu As String, ByVal [mod] As String, ByVal userState As Object)
            ' Same lazy creation as for the other operations. The delegate points at the private
            ' handler below.
            If (Me.aggiorna_menu_proceduraOperationCompleted Is Nothing) Then
                Me.aggiorna_menu_proceduraOperationCompleted = AddressOf Me.Onaggiorna_menu_proceduraOperationCompleted
            End If
            ' This array must stay in step with the blocking function's array, because both build
            ' the same message under the same operation name.
            Me.InvokeAsync("aggiorna_menu_procedura", New Object() {id_proc, menu, [mod]}, Me.aggiorna_menu_proceduraOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises aggiorna_menu_proceduraCompleted only when a handler is attached, and passes on
        ''' the base class's outcome.
        ''' </summary>
        Private Sub Onaggiorna_menu_proceduraOperationCompleted(ByVal arg As Object)
            If (Not (Me.aggiorna_menu_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent aggiorna_menu_proceduraCompleted(Me, New aggiorna_menu_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("carica_dettagli_procedura", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function carica_dettagli_procedura(ByVal id_proc As Integer, ByVal hexcolor As String, ByVal icon As String, ByVal annuale As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal annualeSpecified As Boolean, ByVal mdi As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal mdiSpecified As Boolean, ByVal has_homepage As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal has_homepageSpecified As Boolean, ByVal traduzioni_titolo As DataObject, ByVal ordine As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal ordineSpecified As Boolean, ByVal codice_funzione As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ReturnDict2
            ' annuale, mdi, has_homepage and ordine each have a Specified flag marked XmlIgnore. A
            ' flag of False leaves its value out of the message: ordine = 5 with ordineSpecified =
            ' False sends no ordine element. The three strings and traduzioni_titolo have no such
            ' flag.
            Dim results() As Object = Me.Invoke("carica_dettagli_procedura", New Object() {id_proc, hexcolor, icon, annuale, annualeSpecified, mdi, mdiSpecified, has_homepage, has_homepageSpecified, traduzioni_titolo, ordine, ordineSpecified, codice_funzione})
            ' Returns the same ReturnDict2 type as the two aggiorna operations.
            Return CType(results(0),ReturnDict2)
        End Function
        
        '''<remarks/>
        Public Overloads Sub carica_dettagli_proceduraAsync(ByVal id_proc As Integer, ByVal hexcolor As String, ByVal icon As String, ByVal annuale As Boolean, ByVal annualeSpecified As Boolean, ByVal mdi As Boolean, ByVal mdiSpecified As Boolean, ByVal has_homepage As Boolean, ByVal has_homepageSpecified As Boolean, ByVal traduzioni_titolo As DataObject, ByVal ordine As Integer, ByVal ordineSpecified As Boolean, ByVal codice_funzione As String)
            ' These overloads carry the Specified flags as plain parameters without XmlIgnore.
            ' InvokeAsync takes the message layout from the attributed blocking function of the
            ' same name, so the flags still act as flags.
            Me.carica_dettagli_proceduraAsync(id_proc, hexcolor, icon, annuale, annualeSpecified, mdi, mdiSpecified, has_homepage, has_homepageSpecified, traduzioni_titolo, ordine, ordineSpecified, codice_funzione, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub carica_dettagli_proceduraAsync(ByVal id_proc As Integer, ByVal hexcolor As String, ByVal icon As String, ByVal annuale As Boolean, ByVal annualeSpecified As Boolean, ByVal mdi As Boolean, ByVal mdiSpecified As Boolean, ByVal has_homepage As Boolean, ByVal has_homepageSpecified As Boolean, ByVal traduzioni_titolo As DataObject, ByVal ordine As Integer, ByVal ordineSpecified As Boolean, ByVal codice_funzione As String, ByVal userState As Object)
            ' Creates the callback once, then reuses it for every later asynchronous
            ' carica_dettagli_procedura call.
            If (Me.carica_dettagli_proceduraOperationCompleted Is Nothing) Then
                Me.carica_dettagli_proceduraOperationCompleted = AddressOf Me.Oncarica_dettagli_proceduraOperationCompleted
            End If
            ' Same thirteen values in the same order as the blocking call.
            Me.InvokeAsync("carica_dettagli_procedura", New Object() {id_proc, hexcolor, icon, annuale, annualeSpecified, mdi, mdiSpecified, has_homepage, has_homepageSpecified, traduzioni_titolo, ordine, ordineSpecified, codice_funzione}, Me.carica_dettagli_proceduraOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completed call to carica_dettagli_proceduraCompleted subscribers. It does
        ''' nothing when there are none.
        ''' </summary>
        Private Sub Oncarica_dettagli_proceduraOperationCompleted(ByVal arg As Object)
            If (Not (Me.carica_dettagli_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent carica_dettagli_proceduraCompleted(Me, New carica_dettagli_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("carica_traduzioni_procedura", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function carica_traduzioni_procedura(ByVal catalog As I18nCatalog, ByVal lang As String, ByVal id_proc As Integer, ByVal replace As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseCaricaTraduzioniProc
            ' catalog is serialized as a nested element by XmlSerializer. replace has no Specified
            ' flag, so it is always sent, False included.
            Dim results() As Object = Me.Invoke("carica_traduzioni_procedura", New Object() {catalog, lang, id_proc, replace})
            ' This is the only operation whose result is a ResponseCaricaTraduzioniProc.
            Return CType(results(0),ResponseCaricaTraduzioniProc)
        End Function
        
        '''<remarks/>
        Public Overloads Sub carica_traduzioni_proceduraAsync(ByVal catalog As I18nCatalog, ByVal lang As String, ByVal id_proc As Integer, ByVal replace As Boolean)
            ' Forwards with Nothing as userState.
            Me.carica_traduzioni_proceduraAsync(catalog, lang, id_proc, replace, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub carica_traduzioni_proceduraAsync(ByVal catalog As I18nCatalog, ByVal lang As String, ByVal id_proc As Integer, ByVal replace As Boolean, ByVal userState As Object)
            ' Builds the callback delegate on first use.
            If (Me.carica_traduzioni_proceduraOperationCompleted Is Nothing) Then
                Me.carica_traduzioni_proceduraOperationCompleted = AddressOf Me.Oncarica_traduzioni_proceduraOperationCompleted
            End If
            ' Argument order here must match the blocking call: catalog, lang, id_proc, replace.
            Me.InvokeAsync("carica_traduzioni_procedura", New Object() {catalog, lang, id_proc, replace}, Me.carica_traduzioni_proceduraOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises carica_traduzioni_proceduraCompleted for subscribers with the call's outcome.
        ''' </summary>
        Private Sub Oncarica_traduzioni_proceduraOperationCompleted(ByVal arg As Object)
            If (Not (Me.carica_traduzioni_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent carica_traduzioni_proceduraCompleted(Me, New carica_traduzioni_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesAdd_user_to_group", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesAdd_user_to_group(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_group As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' This is the first of eight import_services operations, all returning
            ' ResponseApiServices. None of these eight blocking functions has an Optional
            ' parameter.
            Dim results() As Object = Me.Invoke("import_servicesAdd_user_to_group", New Object() {id_proc, id_user, code_group})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesAdd_user_to_groupAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_group As String)
            ' Forwards with no userState.
            Me.import_servicesAdd_user_to_groupAsync(id_proc, id_user, code_group, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesAdd_user_to_groupAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_group As String, ByVal userState As Object)
            ' Lazy callback creation, as for the other operations.
            If (Me.import_servicesAdd_user_to_groupOperationCompleted Is Nothing) Then
                Me.import_servicesAdd_user_to_groupOperationCompleted = AddressOf Me.Onimport_servicesAdd_user_to_groupOperationCompleted
            End If
            ' Sends id_proc, id_user and code_group in signature order.
            Me.InvokeAsync("import_servicesAdd_user_to_group", New Object() {id_proc, id_user, code_group}, Me.import_servicesAdd_user_to_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesAdd_user_to_groupCompleted only when there is a subscriber.
        ''' </summary>
        Private Sub Onimport_servicesAdd_user_to_groupOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesAdd_user_to_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesAdd_user_to_groupCompleted(Me, New import_servicesAdd_user_to_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesCreate_group", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesCreate_group(ByVal id_proc As Integer, ByVal code_group As String, ByVal data As DataObject) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' data is a DataObject serialized as a nested element. The group is identified by
            ' code_group, not by a number.
            Dim results() As Object = Me.Invoke("import_servicesCreate_group", New Object() {id_proc, code_group, data})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesCreate_groupAsync(ByVal id_proc As Integer, ByVal code_group As String, ByVal data As DataObject)
            ' Forwards with Nothing as userState.
            Me.import_servicesCreate_groupAsync(id_proc, code_group, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesCreate_groupAsync(ByVal id_proc As Integer, ByVal code_group As String, ByVal data As DataObject, ByVal userState As Object)
            ' Creates the create-group callback on the first asynchronous call.
            If (Me.import_servicesCreate_groupOperationCompleted Is Nothing) Then
                Me.import_servicesCreate_groupOperationCompleted = AddressOf Me.Onimport_servicesCreate_groupOperationCompleted
            End If
            ' Same three values as the blocking form.
            Me.InvokeAsync("import_servicesCreate_group", New Object() {id_proc, code_group, data}, Me.import_servicesCreate_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the outcome for import_servicesCreate_groupCompleted subscribers.
        ''' </summary>
        Private Sub Onimport_servicesCreate_groupOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesCreate_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesCreate_groupCompleted(Me, New import_servicesCreate_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesCreate_user", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesCreate_user(ByVal id_proc As Integer, ByVal data As DataObject, ByVal type_password As String, ByVal change_password As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal change_passwordSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' change_password is sent only when change_passwordSpecified is True. With the flag
            ' False the element is left out, even if change_password is True.
            Dim results() As Object = Me.Invoke("import_servicesCreate_user", New Object() {id_proc, data, type_password, change_password, change_passwordSpecified})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesCreate_userAsync(ByVal id_proc As Integer, ByVal data As DataObject, ByVal type_password As String, ByVal change_password As Boolean, ByVal change_passwordSpecified As Boolean)
            ' Forwards with no userState. The Specified flag is passed through as an ordinary
            ' argument.
            Me.import_servicesCreate_userAsync(id_proc, data, type_password, change_password, change_passwordSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesCreate_userAsync(ByVal id_proc As Integer, ByVal data As DataObject, ByVal type_password As String, ByVal change_password As Boolean, ByVal change_passwordSpecified As Boolean, ByVal userState As Object)
            ' Callback delegate made once and reused.
            If (Me.import_servicesCreate_userOperationCompleted Is Nothing) Then
                Me.import_servicesCreate_userOperationCompleted = AddressOf Me.Onimport_servicesCreate_userOperationCompleted
            End If
            ' Five values, including the Specified flag, matching the blocking call's array.
            Me.InvokeAsync("import_servicesCreate_user", New Object() {id_proc, data, type_password, change_password, change_passwordSpecified}, Me.import_servicesCreate_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesCreate_userCompleted for subscribers.
        ''' </summary>
        Private Sub Onimport_servicesCreate_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesCreate_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesCreate_userCompleted(Me, New import_servicesCreate_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesImport_favourites", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesImport_favourites(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal xml_favourites As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' xml_favourites is a String, so any XML it holds is escaped and sent as text content,
            ' not as child elements.
            Dim results() As Object = Me.Invoke("import_servicesImport_favourites", New Object() {id_proc, id_user, xml_favourites})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesImport_favouritesAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal xml_favourites As String)
            ' Forwards with Nothing as userState.
            Me.import_servicesImport_favouritesAsync(id_proc, id_user, xml_favourites, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesImport_favouritesAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal xml_favourites As String, ByVal userState As Object)
            ' Created on first use, as for the other operations.
            If (Me.import_servicesImport_favouritesOperationCompleted Is Nothing) Then
                Me.import_servicesImport_favouritesOperationCompleted = AddressOf Me.Onimport_servicesImport_favouritesOperationCompleted
            End If
            ' Same argument order as the blocking form.
            Me.InvokeAsync("import_servicesImport_favourites", New Object() {id_proc, id_user, xml_favourites}, Me.import_servicesImport_favouritesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesImport_favouritesCompleted when handlers are attached.
        ''' </summary>
        Private Sub Onimport_servicesImport_favouritesOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesImport_favouritesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesImport_favouritesCompleted(Me, New import_servicesImport_favouritesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesRemove_all_acla_to_group", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesRemove_all_acla_to_group(ByVal id_proc As Integer, ByVal code_group As String) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Takes only the process id and the group code, with no list of entries.
            Dim results() As Object = Me.Invoke("import_servicesRemove_all_acla_to_group", New Object() {id_proc, code_group})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesRemove_all_acla_to_groupAsync(ByVal id_proc As Integer, ByVal code_group As String)
            ' Forwards with no userState.
            Me.import_servicesRemove_all_acla_to_groupAsync(id_proc, code_group, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesRemove_all_acla_to_groupAsync(ByVal id_proc As Integer, ByVal code_group As String, ByVal userState As Object)
            ' Lazily builds the delegate for this operation.
            If (Me.import_servicesRemove_all_acla_to_groupOperationCompleted Is Nothing) Then
                Me.import_servicesRemove_all_acla_to_groupOperationCompleted = AddressOf Me.Onimport_servicesRemove_all_acla_to_groupOperationCompleted
            End If
            ' Sends id_proc and code_group.
            Me.InvokeAsync("import_servicesRemove_all_acla_to_group", New Object() {id_proc, code_group}, Me.import_servicesRemove_all_acla_to_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the outcome to import_servicesRemove_all_acla_to_groupCompleted subscribers.
        ''' </summary>
        Private Sub Onimport_servicesRemove_all_acla_to_groupOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesRemove_all_acla_to_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesRemove_all_acla_to_groupCompleted(Me, New import_servicesRemove_all_acla_to_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesRemove_all_acla_to_user", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesRemove_all_acla_to_user(ByVal id_proc As Integer, ByVal id_user As Integer) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' The user counterpart of the group operation above, keyed by id_user.
            Dim results() As Object = Me.Invoke("import_servicesRemove_all_acla_to_user", New Object() {id_proc, id_user})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesRemove_all_acla_to_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer)
            ' Forwards with Nothing as userState.
            Me.import_servicesRemove_all_acla_to_userAsync(id_proc, id_user, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesRemove_all_acla_to_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal userState As Object)
            ' Delegate created once and then reused.
            If (Me.import_servicesRemove_all_acla_to_userOperationCompleted Is Nothing) Then
                Me.import_servicesRemove_all_acla_to_userOperationCompleted = AddressOf Me.Onimport_servicesRemove_all_acla_to_userOperationCompleted
            End If
            ' Sends id_proc and id_user, in that order.
            Me.InvokeAsync("import_servicesRemove_all_acla_to_user", New Object() {id_proc, id_user}, Me.import_servicesRemove_all_acla_to_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesRemove_all_acla_to_userCompleted for subscribers.
        ''' </summary>
        Private Sub Onimport_servicesRemove_all_acla_to_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesRemove_all_acla_to_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesRemove_all_acla_to_userCompleted(Me, New import_servicesRemove_all_acla_to_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesSet_acla_to_group", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesSet_acla_to_group(ByVal id_proc As Integer, ByVal code_group As String, ByVal code_menu As String, ByVal allow As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' allow has no Specified flag in this signature, so it is always sent, False included.
            Dim results() As Object = Me.Invoke("import_servicesSet_acla_to_group", New Object() {id_proc, code_group, code_menu, allow})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesSet_acla_to_groupAsync(ByVal id_proc As Integer, ByVal code_group As String, ByVal code_menu As String, ByVal allow As Boolean, ByVal allowSpecified As Boolean)
            Me.import_servicesSet_acla_to_groupAsync(id_proc, code_group, code_menu, allow, allowSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesSet_acla_to_groupAsync(ByVal id_proc As Integer, ByVal code_group As String, ByVal code_menu As String, ByVal allow As Boolean, ByVal allowSpecified As Boolean, ByVal userState As Object)
            ' Creates the set-group callback on first use.
            If (Me.import_servicesSet_acla_to_groupOperationCompleted Is Nothing) Then
                Me.import_servicesSet_acla_to_groupOperationCompleted = AddressOf Me.Onimport_servicesSet_acla_to_groupOperationCompleted
            End If
            Me.InvokeAsync("import_servicesSet_acla_to_group", New Object() {id_proc, code_group, code_menu, allow, allowSpecified}, Me.import_servicesSet_acla_to_groupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesSet_acla_to_groupCompleted with the call's outcome.
        ''' </summary>
        Private Sub Onimport_servicesSet_acla_to_groupOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesSet_acla_to_groupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesSet_acla_to_groupCompleted(Me, New import_servicesSet_acla_to_groupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("import_servicesSet_acla_to_user", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function import_servicesSet_acla_to_user(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_menu As String, ByVal allow As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> ResponseApiServices
            ' Same shape as the group form, but keyed by id_user instead of code_group. allow is
            ' always sent.
            Dim results() As Object = Me.Invoke("import_servicesSet_acla_to_user", New Object() {id_proc, id_user, code_menu, allow})
            Return CType(results(0),ResponseApiServices)
        End Function
        
        '''<remarks/>
        Public Overloads Sub import_servicesSet_acla_to_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_menu As String, ByVal allow As Boolean, ByVal allowSpecified As Boolean)
            Me.import_servicesSet_acla_to_userAsync(id_proc, id_user, code_menu, allow, allowSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub import_servicesSet_acla_to_userAsync(ByVal id_proc As Integer, ByVal id_user As Integer, ByVal code_menu As String, ByVal allow As Boolean, ByVal allowSpecified As Boolean, ByVal userState As Object)
            ' Lazily creates the callback for this operation.
            If (Me.import_servicesSet_acla_to_userOperationCompleted Is Nothing) Then
                Me.import_servicesSet_acla_to_userOperationCompleted = AddressOf Me.Onimport_servicesSet_acla_to_userOperationCompleted
            End If
            Me.InvokeAsync("import_servicesSet_acla_to_user", New Object() {id_proc, id_user, code_menu, allow, allowSpecified}, Me.import_servicesSet_acla_to_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises import_servicesSet_acla_to_userCompleted only when subscribed.
        ''' </summary>
        Private Sub Onimport_servicesSet_acla_to_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.import_servicesSet_acla_to_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent import_servicesSet_acla_to_userCompleted(Me, New import_servicesSet_acla_to_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("registra_procedura", RequestNamespace:="http://www.solradex.com/webservices/pw/types", ResponseNamespace:="http://www.solradex.com/webservices/pw/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function registra_procedura(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal ip_server As String, ByVal cmd_startup As String, ByVal gruppo As String, ByVal desc_gruppo As String, ByVal menu As String, ByVal rsa_key As String, ByVal url_auth As String, ByVal dsn As String, ByVal tipodb As String, ByVal url_servizio As String, ByVal [mod] As String, ByVal disable_crypt As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal disable_cryptSpecified As Boolean, ByVal rm_tmp_dir As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal rm_tmp_dirSpecified As Boolean, Optional ByVal user As String = Nothing, Optional ByVal pwd As String = Nothing, Optional ByVal flg_seam As Boolean = False, <System.Xml.Serialization.XmlIgnoreAttribute()> Optional ByVal flg_seamSpecified As Boolean = False, Optional ByVal menu_codes_on_click As String = Nothing, Optional ByVal workdir As String = Nothing) As <System.Xml.Serialization.XmlElementAttribute("result")> ReturnDict
            ' Only the blocking form of registra_procedura returns ReturnDict, not ReturnDict2.
            ' disable_crypt, rm_tmp_dir and flg_seam are written only when their Specified flags are True.
            Dim results() As Object = Me.Invoke("registra_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, rsa_key, url_auth, dsn, tipodb, url_servizio, [mod], disable_crypt, disable_cryptSpecified, rm_tmp_dir, rm_tmp_dirSpecified, user, pwd, flg_seam, flg_seamSpecified, menu_codes_on_click, workdir})
            ' Cast to ReturnDict. This throws InvalidCastException if the result deserialized to
            ' another type.
            Return CType(results(0),ReturnDict)
        End Function
        
        '''<remarks/>
        Public Overloads Sub registra_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal ip_server As String, ByVal cmd_startup As String, ByVal gruppo As String, ByVal desc_gruppo As String, ByVal menu As String, ByVal rsa_key As String, ByVal url_auth As String, ByVal dsn As String, ByVal tipodb As String, ByVal url_servizio As String, ByVal [mod] As String, ByVal disable_crypt As Boolean, ByVal disable_cryptSpecified As Boolean, ByVal rm_tmp_dir As Boolean, ByVal rm_tmp_dirSpecified As Boolean, ByVal user As String, ByVal pwd As String, ByVal flg_seam As Boolean, ByVal flg_seamSpecified As Boolean, ByVal menu_codes_on_click As String, ByVal workdir As String)
            ' The asynchronous overloads have no Optional parameters, so callers must pass all
            ' twenty-six values, including user, pwd and workdir.
            Me.registra_proceduraAsync(ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, rsa_key, url_auth, dsn, tipodb, url_servizio, [mod], disable_crypt, disable_cryptSpecified, rm_tmp_dir, rm_tmp_dirSpecified, user, pwd, flg_seam, flg_seamSpecified, menu_codes_on_click, workdir, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub registra_proceduraAsync(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String, ByVal descrizione_proc As String, ByVal ip_server As String, ByVal cmd_startup As String, ByVal gruppo As String, ByVal desc_gruppo As String, ByVal menu As String, ByVal rsa_key As String, ByVal url_auth As String, ByVal dsn As String, ByVal tipodb As String, ByVal url_servizio As String, ByVal [mod] As String, ByVal disable_crypt As Boolean, ByVal disable_cryptSpecified As Boolean, ByVal rm_tmp_dir As Boolean, ByVal rm_tmp_dirSpecified As Boolean, ByVal user As String, ByVal pwd As String, ByVal flg_seam As Boolean, ByVal flg_seamSpecified As Boolean, ByVal menu_codes_on_click As String, ByVal workdir As String, ByVal userState As Object)
            ' Callback built once and reused for later registrations.
            If (Me.registra_proceduraOperationCompleted Is Nothing) Then
                Me.registra_proceduraOperationCompleted = AddressOf Me.Onregistra_proceduraOperationCompleted
            End If
            ' Twenty-six values in the same order as the blocking call. A change to one array must
            ' be mirrored in the other.
            Me.InvokeAsync("registra_procedura", New Object() {ambiente, dbname, sigla, versione, descrizione_proc, ip_server, cmd_startup, gruppo, desc_gruppo, menu, rsa_key, url_auth, dsn, tipodb, url_servizio, [mod], disable_crypt, disable_cryptSpecified, rm_tmp_dir, rm_tmp_dirSpecified, user, pwd, flg_seam, flg_seamSpecified, menu_codes_on_click, workdir}, Me.registra_proceduraOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises registra_proceduraCompleted with the outcome, including any fault in Error.
        ''' </summary>
        Private Sub Onregistra_proceduraOperationCompleted(ByVal arg As Object)
            If (Not (Me.registra_proceduraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent registra_proceduraCompleted(Me, New registra_proceduraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call that was started with this same userState
            ' object. Its Completed event, if handled, then reports Cancelled as True.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Used only for the credential rules in the constructor and the Url setter. It never
        ''' affects the requests themselves.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local, so the Url setter can test a base Url that is
            ' still unset without parsing it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed URL. Nothing here catches it,
            ' so the constructor or the Url setter fails with it.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other host, or localhost on a port below 1024, is treated as remote.
            Return false
        End Function
    End Class
    
End Namespace
