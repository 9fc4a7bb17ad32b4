Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace anagUni
    
    ''' <summary>
    ''' This is a SOAP client for the au_Binding binding. Each operation has a blocking method, two
    ''' Async overloads and a private completion handler. DebuggerStepThroughAttribute makes the
    ''' debugger step over these members, so put breakpoints in the calling code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="au_Binding", [Namespace]:="http://www.solradex.com/au")>  _
    Public Class au
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one callback field per operation. Each stays Nothing until the first Async call
        ''' of that operation, then holds the same delegate for the life of the object.
        ''' </summary>
        Private create_batchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The first esegui_servizioAsync call fills this with a delegate to
        ''' Onesegui_servizioOperationCompleted. InvokeAsync takes the completion as a
        ''' SendOrPostCallback, which is why the field has that type rather than an event-handler
        ''' type.
        ''' </summary>
        Private esegui_servizioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private findOperationCompleted As System.Threading.SendOrPostCallback
        
        Private findAnagOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field is named after the wire operation get rather than the bracketed method. Only
        ''' getAsync writes it, and only OngetOperationCompleted is reached through it.
        ''' </summary>
        Private getOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_all_not_syncOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_proc_for_anagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insert_storiciOperationCompleted As System.Threading.SendOrPostCallback
        
        Private isdeletableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private issubscribedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private loginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private logoutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' mgetAsync reads and writes this field and no other member does. Clearing it would only
        ''' make the next mgetAsync call build a fresh delegate.
        ''' </summary>
        Private mgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private result_ui_createOperationCompleted As System.Threading.SendOrPostCallback
        
        Private result_ui_elenco_storiciOperationCompleted As System.Threading.SendOrPostCallback
        
        Private result_ui_findOperationCompleted As System.Threading.SendOrPostCallback
        
        Private result_ui_lookupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private result_ui_updateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private storico_presenteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private subscribeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private syncOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_configOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_createOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_elenco_storiciOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_findOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_lookupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ui_updateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This field belongs to ui_update_delete alone, although that operation shares its request
        ''' and response types with ui_update. Each operation keeps its own callback, so the
        ''' completion raises the event of the operation that was actually called.
        ''' </summary>
        Private ui_update_deleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private unSyncAndDeleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private unsubscribeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private updsyncOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like the other fields in this group, it is private and used only by its own Async
        ''' overload and handler.
        ''' </summary>
        Private updsync_storicoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This flag is False only while the credentials in force are the ones the constructor
        ''' picked for a localhost endpoint. The Url setter may undo credentials only in that state.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Picks the endpoint and decides whether default Windows credentials are sent. Only a
        ''' localhost endpoint on port 1024 or above gets them automatically.
        ''' </summary>
        Public Sub New()
            ' Visual Basic requires MyBase.New as the first statement of a constructor. Everything
            ' below reads or writes properties of the base protocol object, which must already be
            ' set up.
            MyBase.New
            ' The endpoint comes from the application setting EVSAVAN_anagUni_au, so pointing the
            ' client elsewhere is a configuration change. The assignment goes through the shadowed
            ' Url setter.
            Me.Url = My.MySettings.Default.EVSAVAN_anagUni_au
            ' The test reads Me.Url, which now returns the configured value through MyBase.Url. A
            ' setting of localhost:8080 takes the first branch. Plain localhost with no port
            ' resolves to port 80 and goes to the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The assignment goes through the shadowed UseDefaultCredentials setter. Besides
                ' setting the base property, that setter turns useDefaultCredentialsSetExplicitly
                ' to True.
                Me.UseDefaultCredentials = true
                ' This line must follow the one above, because that setter has just turned the
                ' flag True. Putting it back to False is what later lets the Url setter withdraw
                ' these automatic credentials. If the two lines were swapped, the flag would end
                ' True and the Url setter would never act.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag starts True. The Url setter will then never
                ' change credentials for the life of this object, and UseDefaultCredentials keeps
                ' the base default until a caller assigns it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Same caveat as UseDefaultCredentials: assigning Url through a base-class reference skips
        ''' the credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The getter only reads the base value. All the credential logic runs in the
                ' setter.
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current base URL is local, no caller has assigned
                ' UseDefaultCredentials, and the new URL is not local. Example: a client built for
                ' localhost:8080 has the flag False, so assigning a URL on another host turns
                ' default credentials off. A move from localhost:8080 to localhost:9090 keeps
                ' them, since the new URL is still local. Because AndAlso stops at the first
                ' False, value is parsed here only when the first two tests pass. Otherwise a
                ' malformed value is stored without an exception from this setter.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The write goes through MyBase instead of Me, so the flag stays False. The
                    ' setter only ever clears credentials. A later move back to a local URL finds
                    ' the old URL non-local, fails the first test and leaves credentials off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The URL is stored only after the check, because the first test must look at the
                ' old URL still held in MyBase.Url. Storing first would compare the new value
                ' against itself.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows means these members run only when the object is held as au. Code that holds it
        ''' as SoapHttpClientProtocol or a base type reaches the base property directly, so the flag
        ''' is not updated.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' The getter reads straight from the base. It therefore shows assignments made
                ' through a base-class reference as well, even though those did not update the
                ' flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base property is written with no check of the URL. A caller can switch
                ' default credentials on for any endpoint, local or not.
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, including False. After it, the Url setter no
                ' longer touches credentials, whatever URLs follow.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The Completed events are raised only by the Async overloads, never by the blocking
        ''' methods. Handlers receive this instance as the sender.
        ''' </summary>
        Public Event create_batchCompleted As create_batchCompletedEventHandler
        
        ''' <summary>
        ''' Onesegui_servizioOperationCompleted raises this on the context captured by
        ''' esegui_servizioAsync. A handler attached after the call has finished does not receive
        ''' that outcome.
        ''' </summary>
        Public Event esegui_servizioCompleted As esegui_servizioCompletedEventHandler
        
        Public Event findCompleted As findCompletedEventHandler
        
        Public Event findAnagCompleted As findAnagCompletedEventHandler
        
        ''' <summary>
        ''' The event is getCompleted, without brackets. Only the method [get] needs them, because
        ''' Get is a keyword.
        ''' </summary>
        Public Event getCompleted As getCompletedEventHandler
        
        Public Event get_all_not_syncCompleted As get_all_not_syncCompletedEventHandler
        
        Public Event get_proc_for_anagCompleted As get_proc_for_anagCompletedEventHandler
        
        Public Event insert_storiciCompleted As insert_storiciCompletedEventHandler
        
        Public Event isdeletableCompleted As isdeletableCompletedEventHandler
        
        Public Event issubscribedCompleted As issubscribedCompletedEventHandler
        
        ''' <summary>
        ''' A handler that sets up later calls once login succeeds should attach before loginAsync
        ''' starts. The completion handler drops the outcome when no handler is attached.
        ''' </summary>
        Public Event loginCompleted As loginCompletedEventHandler
        
        Public Event logoutCompleted As logoutCompletedEventHandler
        
        Public Event mgetCompleted As mgetCompletedEventHandler
        
        Public Event result_ui_createCompleted As result_ui_createCompletedEventHandler
        
        Public Event result_ui_elenco_storiciCompleted As result_ui_elenco_storiciCompletedEventHandler
        
        Public Event result_ui_findCompleted As result_ui_findCompletedEventHandler
        
        Public Event result_ui_lookupCompleted As result_ui_lookupCompletedEventHandler
        
        Public Event result_ui_updateCompleted As result_ui_updateCompletedEventHandler
        
        Public Event storico_presenteCompleted As storico_presenteCompletedEventHandler
        
        Public Event subscribeCompleted As subscribeCompletedEventHandler
        
        Public Event syncCompleted As syncCompletedEventHandler
        
        Public Event ui_configCompleted As ui_configCompletedEventHandler
        
        Public Event ui_createCompleted As ui_createCompletedEventHandler
        
        Public Event ui_elenco_storiciCompleted As ui_elenco_storiciCompletedEventHandler
        
        Public Event ui_findCompleted As ui_findCompletedEventHandler
        
        Public Event ui_lookupCompleted As ui_lookupCompletedEventHandler
        
        Public Event ui_updateCompleted As ui_updateCompletedEventHandler
        
        Public Event ui_update_deleteCompleted As ui_update_deleteCompletedEventHandler
        
        Public Event unSyncAndDeleteCompleted As unSyncAndDeleteCompletedEventHandler
        
        Public Event unsubscribeCompleted As unsubscribeCompletedEventHandler
        
        ''' <summary>
        ''' Results from updsync, updsync_storico and sync share one output type but arrive through
        ''' three separate events. A handler attached to one does not see the others.
        ''' </summary>
        Public Event updsyncCompleted As updsyncCompletedEventHandler
        
        ''' <summary>
        ''' This is the last event in the group. Each event is paired with exactly one private
        ''' On...OperationCompleted method, which is the only place that raises it.
        ''' </summary>
        Public Event updsync_storicoCompleted As updsync_storicoCompletedEventHandler
        
        ''' <summary>
        ''' In the wrapped literal style the parameter name is the XML element name on the wire, so
        ''' renaming xml_in changes the request the server receives. XmlElementAttribute("result")
        ''' names the response child. Without it the serializer would expect create_batchResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("create_batch", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function create_batch(ByVal xml_in As objAUCreateBatchIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUCreateBatchOut
            ' Invoke looks up the method of this class by the name passed as a string. That string
            ' must match the .NET method name, so renaming the Function without changing the
            ' string breaks the call. results(0) is the deserialized "result" element. A SOAP
            ' fault from the server surfaces as an exception thrown from Invoke.
            Dim results() As Object = Me.Invoke("create_batch", New Object() {xml_in})
            ' Invoke blocks the calling thread until the response arrives or the base Timeout runs
            ' out. With Option Strict Off the conversion is checked at run time. A response
            ' without a result element deserializes to Nothing, and that Nothing is returned
            ' rather than raising an error.
            Return CType(results(0),objAUCreateBatchOut)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState. A call started this way cannot be told apart
        ''' from other such calls in the Completed event or picked out by CancelAsync.
        ''' </summary>
        Public Overloads Sub create_batchAsync(ByVal xml_in As objAUCreateBatchIn)
            ' This overload forwards to the two-argument overload. The delegate caching and the
            ' InvokeAsync call therefore exist only once for each operation.
            Me.create_batchAsync(xml_in, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is created on the first call and reused by every later call.
        ''' InvokeAsync captures the current SynchronizationContext, so the Completed event is
        ''' raised on that context, for example the UI thread of a Windows Forms caller.
        ''' </summary>
        Public Overloads Sub create_batchAsync(ByVal xml_in As objAUCreateBatchIn, ByVal userState As Object)
            ' The delegate is created lazily on first use, so calls do not allocate one each.
            ' Every later call passes the same instance to InvokeAsync, which keeps it with the
            ' pending request.
            If (Me.create_batchOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance. The completion therefore comes back to this
                ' client even when the program uses several au objects at once.
                Me.create_batchOperationCompleted = AddressOf Me.Oncreate_batchOperationCompleted
            End If
            ' userState travels unchanged to the Completed event args and is the key CancelAsync
            ' uses to find the pending call.
            Me.InvokeAsync("create_batch", New Object() {xml_in}, Me.create_batchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs after the request finishes, fails or is cancelled. It is the only link between
        ''' the base-class callback and the public create_batchCompleted event.
        ''' </summary>
        Private Sub Oncreate_batchOperationCompleted(ByVal arg As Object)
            ' create_batchCompletedEvent is the hidden field behind the event. When no handler is
            ' attached, nothing is raised and the outcome is dropped, including any error or
            ' cancellation. Attach the handler before calling create_batchAsync.
            If (Not (Me.create_batchCompletedEvent) Is Nothing) Then
                ' arg is always the InvokeCompletedEventArgs built by InvokeAsync. Results holds
                ' the return value. Error is set instead when the call failed, and Cancelled when
                ' CancelAsync stopped it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passing Me as the sender lets one handler serve several clients and still tell
                ' them apart. The four values are handed on untouched, and the results stay in
                ' array form for create_batchCompletedEventArgs to read.
                RaiseEvent create_batchCompleted(Me, New create_batchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XmlIgnoreAttribute keeps encodedSpecified itself off the wire. Under the XmlSerializer
        ''' naming rule, a Boolean called encodedSpecified decides whether the encoded element is
        ''' written. When it is False, the request carries no encoded element, whatever value
        ''' encoded holds.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("esegui_servizio", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function esegui_servizio(ByVal xml_in As String, ByVal encoded As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal encodedSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("result")> String
            ' Invoke matches the array to the method's parameters by position, so the order must
            ' stay xml_in, encoded, encodedSpecified. The Specified flag is included so the
            ' serializer can consult it when writing encoded.
            Dim results() As Object = Me.Invoke("esegui_servizio", New Object() {xml_in, encoded, encodedSpecified})
            ' The xml_in text travels as string content, so the serializer escapes markup
            ' characters in it rather than embedding them as elements. The string read back from
            ' result is unescaped the same way.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The three values go through unchanged. Pass encodedSpecified as True whenever encoded
        ''' must reach the server.
        ''' </summary>
        Public Overloads Sub esegui_servizioAsync(ByVal xml_in As String, ByVal encoded As Boolean, ByVal encodedSpecified As Boolean)
            ' Only userState is filled in here, with Nothing. Both Boolean arguments must still be
            ' supplied, so nothing defaults encodedSpecified for the caller.
            Me.esegui_servizioAsync(xml_in, encoded, encodedSpecified, Nothing)
        End Sub
        
        Public Overloads Sub esegui_servizioAsync(ByVal xml_in As String, ByVal encoded As Boolean, ByVal encodedSpecified As Boolean, ByVal userState As Object)
            If (Me.esegui_servizioOperationCompleted Is Nothing) Then
                Me.esegui_servizioOperationCompleted = AddressOf Me.Onesegui_servizioOperationCompleted
            End If
            ' This array has the same three elements, in the same order, as the blocking call. A
            ' change to the parameter list has to be made in both places.
            Me.InvokeAsync("esegui_servizio", New Object() {xml_in, encoded, encodedSpecified}, Me.esegui_servizioOperationCompleted, userState)
        End Sub
        
        Private Sub Onesegui_servizioOperationCompleted(ByVal arg As Object)
            ' RaiseEvent already does nothing when no handler is attached. This outer test only
            ' saves building invokeArgs and the event-args object in that case.
            If (Not (Me.esegui_servizioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside invokeArgs.Results. Unlike the blocking path, no
                ' CType is applied here.
                RaiseEvent esegui_servizioCompleted(Me, New esegui_servizioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The input and output types are the same as for ui_find. Which operation runs depends on
        ''' this method alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("find", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function find(ByVal xml_in As objAUFindIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUFindOut
            ' Invoke finds this method by the name find. From its SoapDocumentMethodAttribute it
            ' takes the SOAPAction find and the request and response namespaces, which build the
            ' envelope.
            Dim results() As Object = Me.Invoke("find", New Object() {xml_in})
            ' The method has no ByRef parameters, so results holds only the return value, and
            ' index 0 is that value.
            Return CType(results(0),objAUFindOut)
        End Function
        
        Public Overloads Sub findAsync(ByVal xml_in As objAUFindIn)
            ' The call forwards with Nothing for userState. The request then goes out exactly as
            ' it would through findAsync(xml_in, userState).
            Me.findAsync(xml_in, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState can be any object, such as a record key. It comes back unchanged, so the
        ''' handler can match a result to its request when several finds are pending.
        ''' </summary>
        Public Overloads Sub findAsync(ByVal xml_in As objAUFindIn, ByVal userState As Object)
            If (Me.findOperationCompleted Is Nothing) Then
                Me.findOperationCompleted = AddressOf Me.OnfindOperationCompleted
            End If
            ' InvokeAsync returns at once. The request body is written to the stream later, so
            ' changing xml_in before the completed event may change what is sent. Treat the
            ' request object as owned by the call until then.
            Me.InvokeAsync("find", New Object() {xml_in}, Me.findOperationCompleted, userState)
        End Sub
        
        Private Sub OnfindOperationCompleted(ByVal arg As Object)
            ' Handlers are checked when the call completes, not when it starts. A handler detached
            ' before completion therefore misses the outcome.
            If (Not (Me.findCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' findCompletedEventArgs receives the same four values that every completion
                ' handler in this class passes on. Only the args type differs between operations.
                RaiseEvent findCompleted(Me, New findCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations, the request element here is named parameters, because that
        ''' is the parameter name. Renaming it to match the others would change the XML the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("findAnag", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function findAnag(ByVal parameters As objAUfindAnagIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUfindAnagOut
            ' The array element is the parameters object. On the wire it becomes a child element
            ' called parameters inside the findAnag request element.
            Dim results() As Object = Me.Invoke("findAnag", New Object() {parameters})
            ' The cast target objAUfindAnagOut is used by no other operation here.
            Return CType(results(0),objAUfindAnagOut)
        End Function
        
        Public Overloads Sub findAnagAsync(ByVal parameters As objAUfindAnagIn)
            ' The call forwards with Nothing as userState, as every one-argument Async overload
            ' here does.
            Me.findAnagAsync(parameters, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument keeps the name parameters in both Async overloads. These overloads only
        ''' pass it on, so renaming them does not touch the XML. The blocking findAnag method is the
        ''' one whose parameter name shapes the request.
        ''' </summary>
        Public Overloads Sub findAnagAsync(ByVal parameters As objAUfindAnagIn, ByVal userState As Object)
            If (Me.findAnagOperationCompleted Is Nothing) Then
                Me.findAnagOperationCompleted = AddressOf Me.OnfindAnagOperationCompleted
            End If
            ' The operation string must match both the blocking method's name and the name used in
            ' findAnag's attribute. A typo surfaces as an exception from InvokeAsync, not at
            ' compile time.
            Me.InvokeAsync("findAnag", New Object() {parameters}, Me.findAnagOperationCompleted, userState)
        End Sub
        
        Private Sub OnfindAnagOperationCompleted(ByVal arg As Object)
            ' This is the hidden backing field of findAnagCompleted, which Visual Basic creates by
            ' adding Event to the event's name.
            If (Not (Me.findAnagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on the SynchronizationContext that was current when
                ' findAnagAsync was called. Without such a context, as in a console program, it is
                ' raised on a thread-pool thread.
                RaiseEvent findAnagCompleted(Me, New findAnagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The brackets are needed because Get is a keyword in Visual Basic. The operation name on
        ''' the wire and in Invoke stays get.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("get", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [get](ByVal xml_in As objAUGetIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUGetOut
            ' The bracketed [get] still has the .NET name get, so this string finds it. Both the
            ' SOAPAction and the request element take the same name from the attribute above.
            Dim results() As Object = Me.Invoke("get", New Object() {xml_in})
            ' objAUGetOut also comes back from result_ui_elenco_storici, so code that reads this
            ' type can handle both responses.
            Return CType(results(0),objAUGetOut)
        End Function
        
        ''' <summary>
        ''' This is the only operation whose Async method name differs from its blocking name by
        ''' more than the suffix, since the bracketed [get] becomes getAsync.
        ''' </summary>
        Public Overloads Sub getAsync(ByVal xml_in As objAUGetIn)
            ' The call forwards to getAsync with Nothing, the same path every one-argument
            ' overload here takes.
            Me.getAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub getAsync(ByVal xml_in As objAUGetIn, ByVal userState As Object)
            ' getOperationCompleted is tested here and filled on first use, and the same delegate
            ' then serves every getAsync call on this object.
            If (Me.getOperationCompleted Is Nothing) Then
                Me.getOperationCompleted = AddressOf Me.OngetOperationCompleted
            End If
            ' The operation string is lower-case get, matching the method. Getter-style
            ' capitalisation would not find the method by its name.
            Me.InvokeAsync("get", New Object() {xml_in}, Me.getOperationCompleted, userState)
        End Sub
        
        Private Sub OngetOperationCompleted(ByVal arg As Object)
            ' If a handler detaches between this test and RaiseEvent, the raise may find no
            ' handler and do nothing. No outcome is queued for later.
            If (Not (Me.getCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCompleted(Me, New getCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' get_all_not_sync and mget both return objAnagraficheOut.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("get_all_not_sync", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_all_not_sync(ByVal xml_in As objAUGetAllNotSyncIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAnagraficheOut
            ' xml_in goes out as a child element named xml_in inside a get_all_not_sync wrapper
            ' element. That is the wrapped literal style named in the attribute.
            Dim results() As Object = Me.Invoke("get_all_not_sync", New Object() {xml_in})
            ' The result is cast to objAnagraficheOut. A caller that handles both get_all_not_sync
            ' and mget results can route them through one routine.
            Return CType(results(0),objAnagraficheOut)
        End Function
        
        Public Overloads Sub get_all_not_syncAsync(ByVal xml_in As objAUGetAllNotSyncIn)
            ' The call forwards with no userState. Two such calls pending at once are then told
            ' apart only by their order of completion.
            Me.get_all_not_syncAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub get_all_not_syncAsync(ByVal xml_in As objAUGetAllNotSyncIn, ByVal userState As Object)
            If (Me.get_all_not_syncOperationCompleted Is Nothing) Then
                Me.get_all_not_syncOperationCompleted = AddressOf Me.Onget_all_not_syncOperationCompleted
            End If
            ' The operation string, the SOAPAction in the attribute and the method name are all
            ' get_all_not_sync. Renaming only the method leaves this string pointing at nothing.
            Me.InvokeAsync("get_all_not_sync", New Object() {xml_in}, Me.get_all_not_syncOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_all_not_syncOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_all_not_syncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object is created fresh for each completion, so a handler can keep it
                ' without later completions overwriting it.
                RaiseEvent get_all_not_syncCompleted(Me, New get_all_not_syncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both types are specific to get_proc_for_anag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("get_proc_for_anag", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_proc_for_anag(ByVal xml_in As objAUGetProcForAnagIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUGetProcForAnagOut
            ' The call blocks until the server answers. A transport failure comes out of Invoke as
            ' a WebException, and a server fault as a SoapException.
            Dim results() As Object = Me.Invoke("get_proc_for_anag", New Object() {xml_in})
            ' The result is cast to objAUGetProcForAnagOut, a type used only by this operation.
            Return CType(results(0),objAUGetProcForAnagOut)
        End Function
        
        Public Overloads Sub get_proc_for_anagAsync(ByVal xml_in As objAUGetProcForAnagIn)
            ' The call forwards with Nothing for userState. The two-argument overload does the
            ' real work.
            Me.get_proc_for_anagAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub get_proc_for_anagAsync(ByVal xml_in As objAUGetProcForAnagIn, ByVal userState As Object)
            ' The lazy test means the delegate is built only once, even when many
            ' get_proc_for_anag calls are started on this object.
            If (Me.get_proc_for_anagOperationCompleted Is Nothing) Then
                Me.get_proc_for_anagOperationCompleted = AddressOf Me.Onget_proc_for_anagOperationCompleted
            End If
            ' Several calls of this operation may be pending at once. Each needs its own
            ' userState, because the base class keys pending calls by it.
            Me.InvokeAsync("get_proc_for_anag", New Object() {xml_in}, Me.get_proc_for_anagOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_proc_for_anagOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_proc_for_anagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Me, as the sender, is the same client that started the call. A handler can reach
                ' the client's Url and credentials through it.
                RaiseEvent get_proc_for_anagCompleted(Me, New get_proc_for_anagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' objAUInsertStoriciIn and objAUInsertStoriciOut are used only here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("insert_storici", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insert_storici(ByVal xml_in As objAUInsertStoriciIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUInsertStoriciOut
            ' Like every blocking method here, this call has a single-element argument array,
            ' except for esegui_servizio, which sends three values.
            Dim results() As Object = Me.Invoke("insert_storici", New Object() {xml_in})
            ' If the server returns a response with no result element, this returns Nothing
            ' instead of throwing.
            Return CType(results(0),objAUInsertStoriciOut)
        End Function
        
        Public Overloads Sub insert_storiciAsync(ByVal xml_in As objAUInsertStoriciIn)
            ' The call forwards with Nothing as userState.
            Me.insert_storiciAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub insert_storiciAsync(ByVal xml_in As objAUInsertStoriciIn, ByVal userState As Object)
            ' The completion field for insert_storici is tested and filled in the same way as
            ' every other operation's field.
            If (Me.insert_storiciOperationCompleted Is Nothing) Then
                Me.insert_storiciOperationCompleted = AddressOf Me.Oninsert_storiciOperationCompleted
            End If
            ' The call returns before the request is sent. The outcome, including any error,
            ' reaches the caller only through insert_storiciCompleted.
            Me.InvokeAsync("insert_storici", New Object() {xml_in}, Me.insert_storiciOperationCompleted, userState)
        End Sub
        
        Private Sub Oninsert_storiciOperationCompleted(ByVal arg As Object)
            If (Not (Me.insert_storiciCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' When the call failed, the error travels in invokeArgs.Error rather than being
                ' thrown. A handler that ignores it takes a failed insert for a finished one.
                RaiseEvent insert_storiciCompleted(Me, New insert_storiciCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both the input and the output types belong to this operation alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("isdeletable", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function isdeletable(ByVal xml_in As objAUIsDeletableIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUIsDeletableOut
            ' The request carries objAUIsDeletableIn as the element xml_in, and the response
            ' element result is read back as objAUIsDeletableOut.
            Dim results() As Object = Me.Invoke("isdeletable", New Object() {xml_in})
            ' The cast is checked at run time. A result element that deserialized to another type
            ' would raise an InvalidCastException here.
            Return CType(results(0),objAUIsDeletableOut)
        End Function
        
        Public Overloads Sub isdeletableAsync(ByVal xml_in As objAUIsDeletableIn)
            ' The call forwards with Nothing for userState.
            Me.isdeletableAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub isdeletableAsync(ByVal xml_in As objAUIsDeletableIn, ByVal userState As Object)
            ' The test-and-fill happens on the caller's thread. After it, the delegate is handed
            ' to InvokeAsync along with the request.
            If (Me.isdeletableOperationCompleted Is Nothing) Then
                Me.isdeletableOperationCompleted = AddressOf Me.OnisdeletableOperationCompleted
            End If
            ' The request object is handed over by reference. Mutating it before
            ' isdeletableCompleted fires can change what is sent.
            Me.InvokeAsync("isdeletable", New Object() {xml_in}, Me.isdeletableOperationCompleted, userState)
        End Sub
        
        Private Sub OnisdeletableOperationCompleted(ByVal arg As Object)
            If (Not (Me.isdeletableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four values are copied from the base args into
                ' isdeletableCompletedEventArgs. No field is changed or dropped on the way.
                RaiseEvent isdeletableCompleted(Me, New isdeletableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request is an objAUTripletta, not an operation-specific input type. The result type
        ''' objAUSrvResNd is shared with logout and unsubscribe.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("issubscribed", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function issubscribed(ByVal xml_in As objAUTripletta) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUSrvResNd
            ' The argument type is objAUTripletta. The element is still named xml_in, because that
            ' is the parameter name.
            Dim results() As Object = Me.Invoke("issubscribed", New Object() {xml_in})
            ' Code that reads objAUSrvResNd from several operations should keep track of which one
            ' it called. Nothing in this cast records that.
            Return CType(results(0),objAUSrvResNd)
        End Function
        
        Public Overloads Sub issubscribedAsync(ByVal xml_in As objAUTripletta)
            ' The call forwards with Nothing as userState.
            Me.issubscribedAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub issubscribedAsync(ByVal xml_in As objAUTripletta, ByVal userState As Object)
            ' Each operation has its own field and handler. A completed issubscribed call
            ' therefore never raises another operation's event.
            If (Me.issubscribedOperationCompleted Is Nothing) Then
                Me.issubscribedOperationCompleted = AddressOf Me.OnissubscribedOperationCompleted
            End If
            ' The operation string must stay issubscribed, all lower case, to match the method
            ' name that Invoke and InvokeAsync look up.
            Me.InvokeAsync("issubscribed", New Object() {xml_in}, Me.issubscribedOperationCompleted, userState)
        End Sub
        
        Private Sub OnissubscribedOperationCompleted(ByVal arg As Object)
            If (Not (Me.issubscribedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raise happens only after the test above. With no handler, the completed
                ' call's result is discarded.
                RaiseEvent issubscribedCompleted(Me, New issubscribedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The input and output types of login are used by no other operation here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("login", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function login(ByVal xml_in As objAULoginIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAULoginOut
            ' The blocking call waits for the full response. Calling it from a UI thread freezes
            ' that thread until login answers or times out, and loginAsync avoids this.
            Dim results() As Object = Me.Invoke("login", New Object() {xml_in})
            ' objAULoginOut is returned as given. This class keeps nothing from the login result,
            ' so any follow-up state lives in the caller.
            Return CType(results(0),objAULoginOut)
        End Function
        
        Public Overloads Sub loginAsync(ByVal xml_in As objAULoginIn)
            ' The call forwards with Nothing as userState.
            Me.loginAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub loginAsync(ByVal xml_in As objAULoginIn, ByVal userState As Object)
            ' Later loginAsync calls reuse the delegate stored here.
            If (Me.loginOperationCompleted Is Nothing) Then
                Me.loginOperationCompleted = AddressOf Me.OnloginOperationCompleted
            End If
            ' The request goes out with the credentials and Url in force at this moment. Changing
            ' them later does not affect this pending call.
            Me.InvokeAsync("login", New Object() {xml_in}, Me.loginOperationCompleted, userState)
        End Sub
        
        Private Sub OnloginOperationCompleted(ByVal arg As Object)
            If (Not (Me.loginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers see the same Me for every login completion, so a handler can call
                ' further operations on the sender.
                RaiseEvent loginCompleted(Me, New loginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This returns the same objAUSrvResNd as issubscribed and unsubscribe, so the caller needs
        ''' the operation to read the result correctly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("logout", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function logout(ByVal xml_in As objAULogoutIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUSrvResNd
            ' The request is objAULogoutIn, while the result type is the shared objAUSrvResNd.
            Dim results() As Object = Me.Invoke("logout", New Object() {xml_in})
            ' The conversion to objAUSrvResNd happens at run time. A missing result element comes
            ' back as Nothing.
            Return CType(results(0),objAUSrvResNd)
        End Function
        
        Public Overloads Sub logoutAsync(ByVal xml_in As objAULogoutIn)
            ' The call forwards with Nothing as userState.
            Me.logoutAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub logoutAsync(ByVal xml_in As objAULogoutIn, ByVal userState As Object)
            ' The logout callback is built once and reused.
            If (Me.logoutOperationCompleted Is Nothing) Then
                Me.logoutOperationCompleted = AddressOf Me.OnlogoutOperationCompleted
            End If
            ' logoutAsync returns before the server has processed the logout. Code that depends on
            ' the logout having happened belongs in the logoutCompleted handler.
            Me.InvokeAsync("logout", New Object() {xml_in}, Me.logoutOperationCompleted, userState)
        End Sub
        
        Private Sub OnlogoutOperationCompleted(ByVal arg As Object)
            If (Not (Me.logoutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An error in the logout call reaches the handler only through invokeArgs.Error,
                ' passed on here. logoutAsync itself does not report it.
                RaiseEvent logoutCompleted(Me, New logoutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The output type is the same objAnagraficheOut that get_all_not_sync returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("mget", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function mget(ByVal xml_in As objAUMGetIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAnagraficheOut
            ' mget takes objAUMGetIn, a request type of its own, although its response type is
            ' shared.
            Dim results() As Object = Me.Invoke("mget", New Object() {xml_in})
            ' The result is cast to objAnagraficheOut, the same target as in get_all_not_sync.
            Return CType(results(0),objAnagraficheOut)
        End Function
        
        Public Overloads Sub mgetAsync(ByVal xml_in As objAUMGetIn)
            ' The call forwards with Nothing as userState.
            Me.mgetAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub mgetAsync(ByVal xml_in As objAUMGetIn, ByVal userState As Object)
            ' The callback is built on the first mgetAsync call and kept for the object's
            ' lifetime.
            If (Me.mgetOperationCompleted Is Nothing) Then
                Me.mgetOperationCompleted = AddressOf Me.OnmgetOperationCompleted
            End If
            ' The element name on the wire is xml_in, taken from the blocking mget parameter, not
            ' from this overload's parameter name.
            Me.InvokeAsync("mget", New Object() {xml_in}, Me.mgetOperationCompleted, userState)
        End Sub
        
        Private Sub OnmgetOperationCompleted(ByVal arg As Object)
            If (Not (Me.mgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completed mget result reaches the handler through mgetCompletedEventArgs.
                ' Results is passed as the whole array.
                RaiseEvent mgetCompleted(Me, New mgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The create operation returns objAUResuiUpdateOut, the type also returned by
        ''' result_ui_update.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("result_ui_create", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function result_ui_create(ByVal xml_in As objAUResuicreateIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUResuiUpdateOut
            ' objAUResuicreateIn is the request type, and the response is read as
            ' objAUResuiUpdateOut.
            Dim results() As Object = Me.Invoke("result_ui_create", New Object() {xml_in})
            ' The create result is cast to the update output type. A shared routine can read the
            ' responses of both result_ui_create and result_ui_update.
            Return CType(results(0),objAUResuiUpdateOut)
        End Function
        
        Public Overloads Sub result_ui_createAsync(ByVal xml_in As objAUResuicreateIn)
            ' The call forwards with Nothing as userState.
            Me.result_ui_createAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub result_ui_createAsync(ByVal xml_in As objAUResuicreateIn, ByVal userState As Object)
            ' The callback field is tested and filled lazily, as for every operation in this
            ' class.
            If (Me.result_ui_createOperationCompleted Is Nothing) Then
                Me.result_ui_createOperationCompleted = AddressOf Me.Onresult_ui_createOperationCompleted
            End If
            ' The request is sent later, on a background path. The calling thread continues at
            ' once.
            Me.InvokeAsync("result_ui_create", New Object() {xml_in}, Me.result_ui_createOperationCompleted, userState)
        End Sub
        
        Private Sub Onresult_ui_createOperationCompleted(ByVal arg As Object)
            If (Not (Me.result_ui_createCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completed create result reaches the handler through
                ' result_ui_createCompletedEventArgs.
                RaiseEvent result_ui_createCompleted(Me, New result_ui_createCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This returns objAUGetOut, the type also returned by get.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("result_ui_elenco_storici", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function result_ui_elenco_storici(ByVal xml_in As objAUResuiElencoStoIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUGetOut
            ' The request type objAUResuiElencoStoIn is used only by this operation.
            Dim results() As Object = Me.Invoke("result_ui_elenco_storici", New Object() {xml_in})
            ' The cast target is objAUGetOut, shared with get.
            Return CType(results(0),objAUGetOut)
        End Function
        
        Public Overloads Sub result_ui_elenco_storiciAsync(ByVal xml_in As objAUResuiElencoStoIn)
            ' The call forwards with Nothing as userState.
            Me.result_ui_elenco_storiciAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub result_ui_elenco_storiciAsync(ByVal xml_in As objAUResuiElencoStoIn, ByVal userState As Object)
            ' The delegate is built here only on the first call.
            If (Me.result_ui_elenco_storiciOperationCompleted Is Nothing) Then
                Me.result_ui_elenco_storiciOperationCompleted = AddressOf Me.Onresult_ui_elenco_storiciOperationCompleted
            End If
            ' The operation string names the method looked up by InvokeAsync. It must match the
            ' Function name exactly.
            Me.InvokeAsync("result_ui_elenco_storici", New Object() {xml_in}, Me.result_ui_elenco_storiciOperationCompleted, userState)
        End Sub
        
        Private Sub Onresult_ui_elenco_storiciOperationCompleted(ByVal arg As Object)
            If (Not (Me.result_ui_elenco_storiciCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel alongside Results. When Error is set, the handler
                ' should not read Results.
                RaiseEvent result_ui_elenco_storiciCompleted(Me, New result_ui_elenco_storiciCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This returns objAUResuiLookupOut, the same type as result_ui_lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("result_ui_find", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function result_ui_find(ByVal xml_in As objAUResFindIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUResuiLookupOut
            ' result_ui_find sends objAUResFindIn and reads objAUResuiLookupOut. That response
            ' type is shared with result_ui_lookup.
            Dim results() As Object = Me.Invoke("result_ui_find", New Object() {xml_in})
            ' The result is returned without further checks. Any validation of its contents is
            ' left to the caller.
            Return CType(results(0),objAUResuiLookupOut)
        End Function
        
        Public Overloads Sub result_ui_findAsync(ByVal xml_in As objAUResFindIn)
            ' The call forwards with Nothing as userState.
            Me.result_ui_findAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub result_ui_findAsync(ByVal xml_in As objAUResFindIn, ByVal userState As Object)
            ' The test keeps a single delegate for every result_ui_find call on this object.
            If (Me.result_ui_findOperationCompleted Is Nothing) Then
                Me.result_ui_findOperationCompleted = AddressOf Me.Onresult_ui_findOperationCompleted
            End If
            ' Concurrent calls on this object each need a distinct userState. The base class
            ' tracks pending calls by that value.
            Me.InvokeAsync("result_ui_find", New Object() {xml_in}, Me.result_ui_findOperationCompleted, userState)
        End Sub
        
        Private Sub Onresult_ui_findOperationCompleted(ByVal arg As Object)
            If (Not (Me.result_ui_findCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed back so the handler can match this result to the call that
                ' asked for it.
                RaiseEvent result_ui_findCompleted(Me, New result_ui_findCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' result_ui_lookup returns objAUResuiLookupOut, the same type as result_ui_find. The
        ''' request type objAUResuiLookupIn is its own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("result_ui_lookup", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function result_ui_lookup(ByVal xml_in As objAUResuiLookupIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUResuiLookupOut
            ' Invoke sends the request to the endpoint currently held in Url. A Url change made
            ' before this line is honoured.
            Dim results() As Object = Me.Invoke("result_ui_lookup", New Object() {xml_in})
            ' A missing result element yields Nothing from this conversion.
            Return CType(results(0),objAUResuiLookupOut)
        End Function
        
        Public Overloads Sub result_ui_lookupAsync(ByVal xml_in As objAUResuiLookupIn)
            ' The call forwards with Nothing as userState.
            Me.result_ui_lookupAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub result_ui_lookupAsync(ByVal xml_in As objAUResuiLookupIn, ByVal userState As Object)
            ' The result_ui_lookup callback is built once.
            If (Me.result_ui_lookupOperationCompleted Is Nothing) Then
                Me.result_ui_lookupOperationCompleted = AddressOf Me.Onresult_ui_lookupOperationCompleted
            End If
            ' The call starts the request and returns. The outcome arrives only through
            ' result_ui_lookupCompleted.
            Me.InvokeAsync("result_ui_lookup", New Object() {xml_in}, Me.result_ui_lookupOperationCompleted, userState)
        End Sub
        
        Private Sub Onresult_ui_lookupOperationCompleted(ByVal arg As Object)
            If (Not (Me.result_ui_lookupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets the outcome on the captured context. With a Windows Forms
                ' caller, it can update controls directly.
                RaiseEvent result_ui_lookupCompleted(Me, New result_ui_lookupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' result_ui_update takes objAUResuiUpdateIn. Its output type objAUResuiUpdateOut is also
        ''' returned by result_ui_create.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("result_ui_update", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function result_ui_update(ByVal xml_in As objAUResuiUpdateIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUResuiUpdateOut
            ' The single argument is wrapped in a one-element array, the form Invoke expects for
            ' the method's single parameter.
            Dim results() As Object = Me.Invoke("result_ui_update", New Object() {xml_in})
            ' The result is cast to objAUResuiUpdateOut.
            Return CType(results(0),objAUResuiUpdateOut)
        End Function
        
        Public Overloads Sub result_ui_updateAsync(ByVal xml_in As objAUResuiUpdateIn)
            ' The call forwards with Nothing as userState.
            Me.result_ui_updateAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub result_ui_updateAsync(ByVal xml_in As objAUResuiUpdateIn, ByVal userState As Object)
            ' The delegate is created on the first call and kept.
            If (Me.result_ui_updateOperationCompleted Is Nothing) Then
                Me.result_ui_updateOperationCompleted = AddressOf Me.Onresult_ui_updateOperationCompleted
            End If
            ' The result_ui_update request is serialized when the base class writes it to the
            ' stream. Until completion, the request object should be left unchanged.
            Me.InvokeAsync("result_ui_update", New Object() {xml_in}, Me.result_ui_updateOperationCompleted, userState)
        End Sub
        
        Private Sub Onresult_ui_updateOperationCompleted(ByVal arg As Object)
            If (Not (Me.result_ui_updateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object wraps the raw Results array. Reading it as the typed output is
                ' left to result_ui_updateCompletedEventArgs.
                RaiseEvent result_ui_updateCompleted(Me, New result_ui_updateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This returns objAUStoricoPresenteOut, used only by this operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("storico_presente", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function storico_presente(ByVal xml_in As objAUStoricoPresenteIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUStoricoPresenteOut
            ' objAUStoricoPresenteIn is sent as xml_in inside a storico_presente wrapper element.
            Dim results() As Object = Me.Invoke("storico_presente", New Object() {xml_in})
            ' The result is returned as objAUStoricoPresenteOut, or as Nothing when the result
            ' element is absent.
            Return CType(results(0),objAUStoricoPresenteOut)
        End Function
        
        Public Overloads Sub storico_presenteAsync(ByVal xml_in As objAUStoricoPresenteIn)
            ' The call forwards with Nothing as userState.
            Me.storico_presenteAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub storico_presenteAsync(ByVal xml_in As objAUStoricoPresenteIn, ByVal userState As Object)
            ' The callback for storico_presente is filled lazily.
            If (Me.storico_presenteOperationCompleted Is Nothing) Then
                Me.storico_presenteOperationCompleted = AddressOf Me.Onstorico_presenteOperationCompleted
            End If
            ' Cancelling needs the same userState object passed here. The base class keys the
            ' pending call by it.
            Me.InvokeAsync("storico_presente", New Object() {xml_in}, Me.storico_presenteOperationCompleted, userState)
        End Sub
        
        Private Sub Onstorico_presenteOperationCompleted(ByVal arg As Object)
            If (Not (Me.storico_presenteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' After CancelAsync, this handler still runs, with Cancelled True. The raise still
                ' happens when a handler is attached.
                RaiseEvent storico_presenteCompleted(Me, New storico_presenteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' subscribe returns its own objAUSubscribeOut, while unsubscribe returns the shared
        ''' objAUSrvResNd.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("subscribe", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function subscribe(ByVal xml_in As objAUSubscribeIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUSubscribeOut
            ' subscribe has its own input and output types. Unlike issubscribed, its request is
            ' not objAUTripletta.
            Dim results() As Object = Me.Invoke("subscribe", New Object() {xml_in})
            ' The result is cast to objAUSubscribeOut.
            Return CType(results(0),objAUSubscribeOut)
        End Function
        
        Public Overloads Sub subscribeAsync(ByVal xml_in As objAUSubscribeIn)
            ' The call forwards with Nothing as userState.
            Me.subscribeAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub subscribeAsync(ByVal xml_in As objAUSubscribeIn, ByVal userState As Object)
            ' The subscribe callback is built once and reused.
            If (Me.subscribeOperationCompleted Is Nothing) Then
                Me.subscribeOperationCompleted = AddressOf Me.OnsubscribeOperationCompleted
            End If
            ' The subscription request goes out asynchronously. Only subscribeCompleted reports
            ' whether it succeeded.
            Me.InvokeAsync("subscribe", New Object() {xml_in}, Me.subscribeOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubscribeOperationCompleted(ByVal arg As Object)
            If (Not (Me.subscribeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors from the subscribe call travel in invokeArgs.Error to the handler.
                RaiseEvent subscribeCompleted(Me, New subscribeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This returns objAUUpdsyncOut, the same type as updsync and updsync_storico.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("sync", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sync(ByVal xml_in As objAUSyncIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUUpdsyncOut
            ' sync takes objAUSyncIn, a request type of its own, while its response type is shared
            ' with the updsync operations.
            Dim results() As Object = Me.Invoke("sync", New Object() {xml_in})
            ' The response is cast to objAUUpdsyncOut.
            Return CType(results(0),objAUUpdsyncOut)
        End Function
        
        Public Overloads Sub syncAsync(ByVal xml_in As objAUSyncIn)
            ' The call forwards with Nothing as userState.
            Me.syncAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub syncAsync(ByVal xml_in As objAUSyncIn, ByVal userState As Object)
            ' The sync callback is created on first use.
            If (Me.syncOperationCompleted Is Nothing) Then
                Me.syncOperationCompleted = AddressOf Me.OnsyncOperationCompleted
            End If
            ' The operation string sync must match the method name for InvokeAsync to find it.
            Me.InvokeAsync("sync", New Object() {xml_in}, Me.syncOperationCompleted, userState)
        End Sub
        
        Private Sub OnsyncOperationCompleted(ByVal arg As Object)
            If (Not (Me.syncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' syncCompletedEventArgs carries the four values from the base args.
                RaiseEvent syncCompleted(Me, New syncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ui_config, ui_elenco_storici and ui_lookup all return objAUuiLookupOut.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_config", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_config(ByVal xml_in As objAUuiConfigIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiLookupOut
            ' ui_config sends objAUuiConfigIn and reads the shared objAUuiLookupOut.
            Dim results() As Object = Me.Invoke("ui_config", New Object() {xml_in})
            ' A missing result element comes back as Nothing.
            Return CType(results(0),objAUuiLookupOut)
        End Function
        
        Public Overloads Sub ui_configAsync(ByVal xml_in As objAUuiConfigIn)
            ' The call forwards with Nothing as userState.
            Me.ui_configAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_configAsync(ByVal xml_in As objAUuiConfigIn, ByVal userState As Object)
            ' The ui_config callback is built lazily.
            If (Me.ui_configOperationCompleted Is Nothing) Then
                Me.ui_configOperationCompleted = AddressOf Me.Onui_configOperationCompleted
            End If
            ' The request is sent later. The caller should not reuse xml_in for another call until
            ' ui_configCompleted fires.
            Me.InvokeAsync("ui_config", New Object() {xml_in}, Me.ui_configOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_configOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_configCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised with this client as sender.
                RaiseEvent ui_configCompleted(Me, New ui_configCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ui_create sends objAUuiCreateIn and reads objAUuiUpdateOut. The update and delete
        ''' operations return that type as well.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_create", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_create(ByVal xml_in As objAUuiCreateIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiUpdateOut
            ' The call blocks until the response arrives. A SOAP fault is thrown as a
            ' SoapException.
            Dim results() As Object = Me.Invoke("ui_create", New Object() {xml_in})
            ' The result is cast to objAUuiUpdateOut.
            Return CType(results(0),objAUuiUpdateOut)
        End Function
        
        Public Overloads Sub ui_createAsync(ByVal xml_in As objAUuiCreateIn)
            ' The call forwards with Nothing as userState.
            Me.ui_createAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_createAsync(ByVal xml_in As objAUuiCreateIn, ByVal userState As Object)
            ' The ui_create callback is kept after the first call.
            If (Me.ui_createOperationCompleted Is Nothing) Then
                Me.ui_createOperationCompleted = AddressOf Me.Onui_createOperationCompleted
            End If
            ' InvokeAsync returns immediately. The created record's details arrive only through
            ' ui_createCompleted.
            Me.InvokeAsync("ui_create", New Object() {xml_in}, Me.ui_createOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_createOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_createCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState comes back unchanged, so the handler can tell which create this result
                ' answers.
                RaiseEvent ui_createCompleted(Me, New ui_createCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The output type is shared with ui_config and ui_lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_elenco_storici", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_elenco_storici(ByVal xml_in As objAUuiElencoStoriciIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiLookupOut
            ' ui_elenco_storici sends objAUuiElencoStoriciIn as xml_in.
            Dim results() As Object = Me.Invoke("ui_elenco_storici", New Object() {xml_in})
            ' The result is cast to the shared objAUuiLookupOut.
            Return CType(results(0),objAUuiLookupOut)
        End Function
        
        Public Overloads Sub ui_elenco_storiciAsync(ByVal xml_in As objAUuiElencoStoriciIn)
            ' The call forwards with Nothing as userState.
            Me.ui_elenco_storiciAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_elenco_storiciAsync(ByVal xml_in As objAUuiElencoStoriciIn, ByVal userState As Object)
            ' The ui_elenco_storici callback is filled on first use.
            If (Me.ui_elenco_storiciOperationCompleted Is Nothing) Then
                Me.ui_elenco_storiciOperationCompleted = AddressOf Me.Onui_elenco_storiciOperationCompleted
            End If
            ' The request is sent asynchronously and the call returns.
            Me.InvokeAsync("ui_elenco_storici", New Object() {xml_in}, Me.ui_elenco_storiciOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_elenco_storiciOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_elenco_storiciCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the outcome on the captured context.
                RaiseEvent ui_elenco_storiciCompleted(Me, New ui_elenco_storiciCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This shares objAUFindIn and objAUFindOut with find. The same request object can be sent
        ''' to either operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_find", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_find(ByVal xml_in As objAUFindIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUFindOut
            ' Invoke looks up the ui_find method and uses its SOAPAction ui_find. The payload is
            ' the same objAUFindIn that find sends.
            Dim results() As Object = Me.Invoke("ui_find", New Object() {xml_in})
            ' The result is cast to objAUFindOut, as in find.
            Return CType(results(0),objAUFindOut)
        End Function
        
        Public Overloads Sub ui_findAsync(ByVal xml_in As objAUFindIn)
            ' The call forwards with Nothing as userState.
            Me.ui_findAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_findAsync(ByVal xml_in As objAUFindIn, ByVal userState As Object)
            ' ui_find keeps its own callback, separate from find's. Each raises only its own
            ' event.
            If (Me.ui_findOperationCompleted Is Nothing) Then
                Me.ui_findOperationCompleted = AddressOf Me.Onui_findOperationCompleted
            End If
            ' The operation string ui_find decides which server action runs. The request object
            ' alone does not.
            Me.InvokeAsync("ui_find", New Object() {xml_in}, Me.ui_findOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_findOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_findCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' ui_findCompleted fires only for ui_findAsync calls. A find call with the same
                ' request raises findCompleted instead.
                RaiseEvent ui_findCompleted(Me, New ui_findCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ui_lookup sends objAUuiLookupIn and reads objAUuiLookupOut. ui_config and
        ''' ui_elenco_storici return that output type as well.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_lookup", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_lookup(ByVal xml_in As objAUuiLookupIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiLookupOut
            ' The call blocks until the lookup response arrives or the base Timeout runs out.
            Dim results() As Object = Me.Invoke("ui_lookup", New Object() {xml_in})
            ' A missing result element yields Nothing.
            Return CType(results(0),objAUuiLookupOut)
        End Function
        
        Public Overloads Sub ui_lookupAsync(ByVal xml_in As objAUuiLookupIn)
            ' The call forwards with Nothing as userState.
            Me.ui_lookupAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_lookupAsync(ByVal xml_in As objAUuiLookupIn, ByVal userState As Object)
            ' The ui_lookup callback is built on the first call.
            If (Me.ui_lookupOperationCompleted Is Nothing) Then
                Me.ui_lookupOperationCompleted = AddressOf Me.Onui_lookupOperationCompleted
            End If
            ' The pending call is tracked under userState until it completes or is cancelled.
            Me.InvokeAsync("ui_lookup", New Object() {xml_in}, Me.ui_lookupOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_lookupOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_lookupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four base values are passed on to ui_lookupCompletedEventArgs.
                RaiseEvent ui_lookupCompleted(Me, New ui_lookupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This shares objAUuiUpdateIn and objAUuiUpdateOut with ui_update_delete. ui_create
        ''' returns objAUuiUpdateOut too.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_update", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_update(ByVal xml_in As objAUuiUpdateIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiUpdateOut
            ' The operation string ui_update selects the update action. Using ui_update_delete
            ' with the same object selects the other one.
            Dim results() As Object = Me.Invoke("ui_update", New Object() {xml_in})
            ' The response is cast to objAUuiUpdateOut.
            Return CType(results(0),objAUuiUpdateOut)
        End Function
        
        Public Overloads Sub ui_updateAsync(ByVal xml_in As objAUuiUpdateIn)
            ' The call forwards with Nothing as userState.
            Me.ui_updateAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_updateAsync(ByVal xml_in As objAUuiUpdateIn, ByVal userState As Object)
            ' The ui_update callback is filled on first use.
            If (Me.ui_updateOperationCompleted Is Nothing) Then
                Me.ui_updateOperationCompleted = AddressOf Me.Onui_updateOperationCompleted
            End If
            ' The request goes out asynchronously. ui_updateCompleted reports the outcome.
            Me.InvokeAsync("ui_update", New Object() {xml_in}, Me.ui_updateOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_updateOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_updateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An error in the update reaches the handler in invokeArgs.Error. Nothing is
                ' thrown to the caller of ui_updateAsync.
                RaiseEvent ui_updateCompleted(Me, New ui_updateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes and returns the same types as ui_update. Only the operation name decides what
        ''' the server does with the record, so the two are easy to swap by mistake.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ui_update_delete", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ui_update_delete(ByVal xml_in As objAUuiUpdateIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUuiUpdateOut
            ' Only this string and the matching SOAPAction distinguish the call from ui_update.
            ' The request XML is otherwise built the same way.
            Dim results() As Object = Me.Invoke("ui_update_delete", New Object() {xml_in})
            ' The result is cast to objAUuiUpdateOut, the same type ui_update returns.
            Return CType(results(0),objAUuiUpdateOut)
        End Function
        
        Public Overloads Sub ui_update_deleteAsync(ByVal xml_in As objAUuiUpdateIn)
            ' The call forwards with Nothing as userState.
            Me.ui_update_deleteAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub ui_update_deleteAsync(ByVal xml_in As objAUuiUpdateIn, ByVal userState As Object)
            ' ui_update_delete has its own callback field, so its completion raises
            ' ui_update_deleteCompleted and not ui_updateCompleted.
            If (Me.ui_update_deleteOperationCompleted Is Nothing) Then
                Me.ui_update_deleteOperationCompleted = AddressOf Me.Onui_update_deleteOperationCompleted
            End If
            ' The operation string must stay ui_update_delete. Changing it to ui_update would
            ' still run, against the other server action.
            Me.InvokeAsync("ui_update_delete", New Object() {xml_in}, Me.ui_update_deleteOperationCompleted, userState)
        End Sub
        
        Private Sub Onui_update_deleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ui_update_deleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler for this event is separate from the ui_update handler. Each one sees
                ' only its own operation's results.
                RaiseEvent ui_update_deleteCompleted(Me, New ui_update_deleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes objAUunSyncIn and returns objAUunSyncOut, the only operation using these
        ''' types.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("unSyncAndDelete", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function unSyncAndDelete(ByVal xml_in As objAUunSyncIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUunSyncOut
            ' unSyncAndDelete is the only operation here whose name is in mixed case. This string
            ' and the method name must match in that exact case.
            Dim results() As Object = Me.Invoke("unSyncAndDelete", New Object() {xml_in})
            ' The result is cast to objAUunSyncOut.
            Return CType(results(0),objAUunSyncOut)
        End Function
        
        Public Overloads Sub unSyncAndDeleteAsync(ByVal xml_in As objAUunSyncIn)
            ' The call forwards with Nothing as userState.
            Me.unSyncAndDeleteAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub unSyncAndDeleteAsync(ByVal xml_in As objAUunSyncIn, ByVal userState As Object)
            ' The unSyncAndDelete callback is built once.
            If (Me.unSyncAndDeleteOperationCompleted Is Nothing) Then
                Me.unSyncAndDeleteOperationCompleted = AddressOf Me.OnunSyncAndDeleteOperationCompleted
            End If
            ' The call returns before the server acts. The result arrives through
            ' unSyncAndDeleteCompleted.
            Me.InvokeAsync("unSyncAndDelete", New Object() {xml_in}, Me.unSyncAndDeleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnunSyncAndDeleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.unSyncAndDeleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed on, so the handler can tell a failed
                ' delete from a cancelled one.
                RaiseEvent unSyncAndDeleteCompleted(Me, New unSyncAndDeleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The result type is shared with logout and issubscribed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("unsubscribe", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function unsubscribe(ByVal xml_in As objAUUnsubscribeIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUSrvResNd
            ' unsubscribe takes objAUUnsubscribeIn and reads the shared objAUSrvResNd.
            Dim results() As Object = Me.Invoke("unsubscribe", New Object() {xml_in})
            ' A missing result element comes back as Nothing.
            Return CType(results(0),objAUSrvResNd)
        End Function
        
        Public Overloads Sub unsubscribeAsync(ByVal xml_in As objAUUnsubscribeIn)
            ' The call forwards with Nothing as userState.
            Me.unsubscribeAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub unsubscribeAsync(ByVal xml_in As objAUUnsubscribeIn, ByVal userState As Object)
            ' The unsubscribe callback is filled on first use.
            If (Me.unsubscribeOperationCompleted Is Nothing) Then
                Me.unsubscribeOperationCompleted = AddressOf Me.OnunsubscribeOperationCompleted
            End If
            ' Unlike the result, the request type is its own and is not shared with subscribe.
            Me.InvokeAsync("unsubscribe", New Object() {xml_in}, Me.unsubscribeOperationCompleted, userState)
        End Sub
        
        Private Sub OnunsubscribeOperationCompleted(ByVal arg As Object)
            If (Not (Me.unsubscribeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' unsubscribeCompleted is raised with this client as sender.
                RaiseEvent unsubscribeCompleted(Me, New unsubscribeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' updsync and updsync_storico take different input types but return the same
        ''' objAUUpdsyncOut.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("updsync", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updsync(ByVal xml_in As objAUUpdsyncIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUUpdsyncOut
            ' updsync sends objAUUpdsyncIn. sync and updsync_storico return the same response
            ' type.
            Dim results() As Object = Me.Invoke("updsync", New Object() {xml_in})
            ' The response is cast to objAUUpdsyncOut.
            Return CType(results(0),objAUUpdsyncOut)
        End Function
        
        Public Overloads Sub updsyncAsync(ByVal xml_in As objAUUpdsyncIn)
            ' The call forwards with Nothing as userState.
            Me.updsyncAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub updsyncAsync(ByVal xml_in As objAUUpdsyncIn, ByVal userState As Object)
            ' The updsync callback is built once.
            If (Me.updsyncOperationCompleted Is Nothing) Then
                Me.updsyncOperationCompleted = AddressOf Me.OnupdsyncOperationCompleted
            End If
            ' The request is sent later, so xml_in should stay unchanged until updsyncCompleted
            ' fires.
            Me.InvokeAsync("updsync", New Object() {xml_in}, Me.updsyncOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdsyncOperationCompleted(ByVal arg As Object)
            If (Not (Me.updsyncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The outcome reaches updsyncCompleted handlers only. The other two operations
                ' that return objAUUpdsyncOut raise their own events.
                RaiseEvent updsyncCompleted(Me, New updsyncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The input is objAUUpdsyncStoIn. The output type matches updsync and sync.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("updsync_storico", RequestNamespace:="http://www.solradex.com/webservices/au/types", ResponseNamespace:="http://www.solradex.com/webservices/au/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updsync_storico(ByVal xml_in As objAUUpdsyncStoIn) As <System.Xml.Serialization.XmlElementAttribute("result")> objAUUpdsyncOut
            ' updsync_storico sends objAUUpdsyncStoIn as the element xml_in.
            Dim results() As Object = Me.Invoke("updsync_storico", New Object() {xml_in})
            ' The result is cast to objAUUpdsyncOut.
            Return CType(results(0),objAUUpdsyncOut)
        End Function
        
        Public Overloads Sub updsync_storicoAsync(ByVal xml_in As objAUUpdsyncStoIn)
            ' The call forwards with Nothing as userState.
            Me.updsync_storicoAsync(xml_in, Nothing)
        End Sub
        
        Public Overloads Sub updsync_storicoAsync(ByVal xml_in As objAUUpdsyncStoIn, ByVal userState As Object)
            ' The updsync_storico callback is filled on the first call.
            If (Me.updsync_storicoOperationCompleted Is Nothing) Then
                Me.updsync_storicoOperationCompleted = AddressOf Me.Onupdsync_storicoOperationCompleted
            End If
            ' The pending call is keyed by userState, which is how CancelAsync finds it.
            Me.InvokeAsync("updsync_storico", New Object() {xml_in}, Me.updsync_storicoOperationCompleted, userState)
        End Sub
        
        Private Sub Onupdsync_storicoOperationCompleted(ByVal arg As Object)
            If (Not (Me.updsync_storicoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the last completion handler. Like the others, it raises only when a
                ' handler is attached.
                RaiseEvent updsync_storicoCompleted(Me, New updsync_storicoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This forwards to the base class. Only the pending call whose userState matches is
        ''' stopped. Its Completed event still fires, with Cancelled set to True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The call forwards to the base class unchanged. If no pending call matches userState,
            ' nothing is cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' The method decides only whether a URL names this machine by the host name localhost on a
        ''' port of 1024 or higher. Both the constructor and the Url setter use it to choose
        ''' credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False before any Uri is built, so the constructor and setter
            ' treat it as non-local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string. A
            ' bad endpoint setting therefore fails here, inside New or the Url setter, before any
            ' call is made.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Only this branch returns True. Both conditions above must hold.
                Return true
            End If
            ' Any other host, or localhost on a port below 1024, ends here with False.
            Return false
        End Function
    End Class
    
End Namespace
