' Client proxy for a SOAP web service with three operations: install a page from one file, install
' a list of widget files, and send files to a test operation. Each operation has a blocking call
' through Invoke, which returns the first element of the result array, and an async pair that goes
' through InvokeAsync and raises a completion event carrying typed results. Every outgoing request
' passes through GetWebRequest, which can attach a token header. Url, UseDefaultCredentials and
' the constructor share one flag that decides whether default credentials switched on for a
' localhost endpoint are dropped when the URL moves elsewhere.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace smartAppService

    ''' <summary>
    ''' Client class. The binding attribute ties its SOAP operations to the named binding, and
    ''' SoapHttpClientProtocol handles serialization, transport and the async plumbing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1590.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="smartapp_Binding", [Namespace]:="http://www.solradex.com/smartapp")>  _
    Public Class smartapp
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion delegates are created lazily on the first async call of each operation and
        ''' then reused for every later call.
        ''' </summary>
        Private InstallPageOperationCompleted As System.Threading.SendOrPostCallback

        Private InstallWidgetsOperationCompleted As System.Threading.SendOrPostCallback

        Private test_fileOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only while default credentials were switched on automatically for a localhost URL.
        ''' Any explicit assignment, or a non-local URL at construction, sets it to True, which
        ''' stops the Url setter from touching credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Value sent as the X-TS-TOKEN header on each request. Nothing or an empty string sends no
        ''' header.
        ''' </summary>
        Public Token As String

        ''' <summary>
        ''' Every request the base class builds, synchronous or async, passes through here, so the
        ''' header applies to all three operations.
        ''' </summary>
        Protected Overrides Function GetWebRequest(ByVal p_uri As System.Uri) As System.Net.WebRequest
            Dim r As System.Net.HttpWebRequest = CType(MyBase.GetWebRequest(p_uri), System.Net.HttpWebRequest)
            ' VB string comparison treats Nothing as equal to "", so an unset token skips the
            ' header as well.
            If (Token <> "") Then
                r.Headers.Add("X-TS-TOKEN", Token)
            End If
            Return r
        End Function

        ''' <summary>
        ''' Takes the endpoint from application settings, then sets the credentials flag based on
        ''' whether that endpoint is local.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.EVSAVAN.My.MySettings.Default.EVSAVAN_wappService21_smartapp
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property sets the flag to True, so the next line
                ' resets it to False to mark this choice as automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote starting URL counts as an explicit choice, so later Url changes never
                ' reset credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so that changing endpoints can undo credentials that were enabled
        ''' automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes to MyBase so the explicit flag stays unchanged.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment through this property counts as explicit, even if it repeats the current
        ''' value.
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

        Public Event InstallPageCompleted As InstallPageCompletedEventHandler

        Public Event InstallWidgetsCompleted As InstallWidgetsCompletedEventHandler

        Public Event test_fileCompleted As test_fileCompletedEventHandler

        ''' <summary>
        ''' Document/literal wrapped call. The parameters become child elements of an InstallPage
        ''' wrapper in the request namespace, and the reply's result element is read back as
        ''' objResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("InstallPage", RequestNamespace:="http://www.solradex.com/webservices/smartapp/types", ResponseNamespace:="http://www.solradex.com/webservices/smartapp/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InstallPage(ByVal xml_page As File, ByVal id_proc As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String) As <System.Xml.Serialization.XmlElementAttribute("result")> objResponse
            ' Blocks until the reply arrives. SOAP faults and transport errors surface as
            ' exceptions from Invoke.
            Dim results() As Object = Me.Invoke("InstallPage", New Object() {xml_page, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name})
            ' Index 0 holds the return value, which is the deserialized result element.
            Return CType(results(0),objResponse)
        End Function

        Public Overloads Sub InstallPageAsync(ByVal xml_page As File, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String)
            Me.InstallPageAsync(xml_page, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name, Nothing)
        End Sub

        ''' <summary>
        ''' userState is handed back in the event args and lets the caller tell concurrent calls
        ''' apart or cancel one through CancelAsync.
        ''' </summary>
        Public Overloads Sub InstallPageAsync(ByVal xml_page As File, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String, ByVal userState As Object)
            If (Me.InstallPageOperationCompleted Is Nothing) Then
                Me.InstallPageOperationCompleted = AddressOf Me.OnInstallPageOperationCompleted
            End If
            ' Returns at once. The completion delegate later receives InvokeCompletedEventArgs
            ' with the results, the error or the cancellation.
            Me.InvokeAsync("InstallPage", New Object() {xml_page, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name}, Me.InstallPageOperationCompleted, userState)
        End Sub

        Private Sub OnInstallPageOperationCompleted(ByVal arg As Object)
            ' InstallPageCompletedEvent is the hidden backing field VB creates for the event.
            ' Without subscribers the outcome, including any error, is discarded.
            If (Not (Me.InstallPageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error is not thrown here. It is stored, and reading Result on the args
                ' rethrows it.
                RaiseEvent InstallPageCompleted(Me, New InstallPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as InstallPage, but sends an array of SmartAppFile, each serialized as an
        ''' item element inside xmlwapplist.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("InstallWidgets", RequestNamespace:="http://www.solradex.com/webservices/smartapp/types", ResponseNamespace:="http://www.solradex.com/webservices/smartapp/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InstallWidgets(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal xmlwapplist() As SmartAppFile, ByVal id_proc As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String) As <System.Xml.Serialization.XmlElementAttribute("result")> objResponse
            ' An empty or Nothing array is passed through unchanged to the serializer.
            Dim results() As Object = Me.Invoke("InstallWidgets", New Object() {xmlwapplist, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name})
            Return CType(results(0),objResponse)
        End Function

        Public Overloads Sub InstallWidgetsAsync(ByVal xmlwapplist() As SmartAppFile, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String)
            Me.InstallWidgetsAsync(xmlwapplist, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name, Nothing)
        End Sub

        ''' <summary>
        ''' Async form of InstallWidgets. It follows the same lazy-delegate and userState handling
        ''' as InstallPageAsync.
        ''' </summary>
        Public Overloads Sub InstallWidgetsAsync(ByVal xmlwapplist() As SmartAppFile, ByVal id_proc As Integer, ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String, ByVal userState As Object)
            If (Me.InstallWidgetsOperationCompleted Is Nothing) Then
                Me.InstallWidgetsOperationCompleted = AddressOf Me.OnInstallWidgetsOperationCompleted
            End If
            Me.InvokeAsync("InstallWidgets", New Object() {xmlwapplist, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name}, Me.InstallWidgetsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Converts the generic completion args into InstallWidgetsCompletedEventArgs, and only
        ''' does so when a handler is attached.
        ''' </summary>
        Private Sub OnInstallWidgetsOperationCompleted(ByVal arg As Object)
            If (Not (Me.InstallWidgetsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InstallWidgetsCompleted(Me, New InstallWidgetsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends only the file array and returns the result element as a plain string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("test_file", RequestNamespace:="http://www.solradex.com/webservices/smartapp/types", ResponseNamespace:="http://www.solradex.com/webservices/smartapp/types", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function test_file(<System.Xml.Serialization.XmlArrayItemAttribute("item")> ByVal my_file() As SmartAppFile) As <System.Xml.Serialization.XmlElementAttribute("result")> String
            Dim results() As Object = Me.Invoke("test_file", New Object() {my_file})
            ' CStr turns a missing result (Nothing) into Nothing rather than throwing.
            Return CStr(results(0))
        End Function

        Public Overloads Sub test_fileAsync(ByVal my_file() As SmartAppFile)
            Me.test_fileAsync(my_file, Nothing)
        End Sub

        ''' <summary>
        ''' Async form of test_file, built the same way as the other two operations.
        ''' </summary>
        Public Overloads Sub test_fileAsync(ByVal my_file() As SmartAppFile, ByVal userState As Object)
            If (Me.test_fileOperationCompleted Is Nothing) Then
                Me.test_fileOperationCompleted = AddressOf Me.Ontest_fileOperationCompleted
            End If
            Me.InvokeAsync("test_file", New Object() {my_file}, Me.test_fileOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises test_fileCompleted only if something is subscribed.
        ''' </summary>
        Private Sub Ontest_fileOperationCompleted(ByVal arg As Object)
            If (Not (Me.test_fileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent test_fileCompleted(Me, New test_fileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base, which cancels the pending async call registered with the same
        ''' userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw, so a bad
            ' setting fails in the constructor or Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Single-file payload for InstallPage, with name, content type and raw bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1590.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/smartapp/types")>  _
    Public Class File

        Private filenameField As String

        Private contenttypeField As String

        Private contentField() As Byte

        Public Property filename() As String
            Get
                Return Me.filenameField
            End Get
            Set
                Me.filenameField = value
            End Set
        End Property

        Public Property contenttype() As String
            Get
                Return Me.contenttypeField
            End Get
            Set
                Me.contenttypeField = value
            End Set
        End Property

        ''' <summary>
        ''' The bytes travel as base64 text inside the element. Nothing content leaves the element
        ''' out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property content() As Byte()
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' File entry for InstallWidgets and test_file. Unlike File, it carries no content type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1590.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/smartapp/types")>  _
    Public Class SmartAppFile

        Private contentField() As Byte

        Private filenameField As String

        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property content() As Byte()
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property

        Public Property filename() As String
            Get
                Return Me.filenameField
            End Get
            Set
                Me.filenameField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reply of both install operations: a numeric code plus a description.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1590.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/smartapp/types")>  _
    Public Class objResponse

        Private codiceField As Integer

        ''' <summary>
        ''' Backs codiceSpecified. On deserialization it becomes True only when the reply contains a
        ''' codice element, so a False value means codice is just the default 0.
        ''' </summary>
        Private codiceFieldSpecified As Boolean

        Private descrizioneField As String

        Public Property codice() As Integer
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the XML. The serializer uses it as the presence flag for codice, both when
        ''' reading and when writing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codiceSpecified() As Boolean
            Get
                Return Me.codiceFieldSpecified
            End Get
            Set
                Me.codiceFieldSpecified = value
            End Set
        End Property

        Public Property descrizione() As String
            Get
                Return Me.descrizioneField
            End Get
            Set
                Me.descrizioneField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Event args for InstallPageCompleted. Error, Cancelled and UserState come from the base
    ''' class, and the typed result is kept aside.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1590.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InstallPageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so only the client's completion handler creates these.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As objResponse
            Get
                ' Throws if the call failed or was cancelled, so a handler must check Error or
                ' Cancelled before reading Result to avoid an exception.
                Me.RaiseExceptionIfNecessary
                ' Same index 0 convention as the blocking InstallPage call.
                Return CType(Me.results(0),objResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event args for InstallWidgetsCompleted, built the same way as the InstallPage args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1590.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InstallWidgetsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Rethrows a stored error or cancellation before casting the first result.
        ''' </summary>
        Public ReadOnly Property Result() As objResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event args for test_fileCompleted, whose result is a string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1590.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class test_fileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only when the call succeeded. A missing result yields Nothing.
                Return CStr(Me.results(0))
            End Get
        End Property
    End Class

End Namespace
