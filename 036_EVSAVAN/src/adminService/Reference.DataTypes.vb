' Defines the data shapes that XmlSerializer reads and writes for an administration web service,
' plus one completion-arguments class per asynchronous operation. Each data class is a plain
' property bag: every property reads and writes its own private backing field, and the XmlType
' attribute ties the class to one XML namespace so element names match the service schema. Integer
' and Boolean members come paired with a Specified flag that decides whether the element is
' written and records whether it was present on read. Each CompletedEventArgs class keeps the raw
' results array it is handed and casts slot 0 to the typed response only when Result is read,
' after checking for an error or a cancellation.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    ''' <summary>
    ''' Holds two strings reachable through k and v. Nothing here requires either to be set or keeps
    ''' keys unique across a collection, and a Nothing value is left out of the XML rather than
    ''' written as an empty element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class DataItem
        
        Private kField As String
        
        Private vField As String
        
        ''' <summary>
        ''' Reads and writes kField directly, with no trimming or validation, so what the caller
        ''' stores is exactly what is serialized.
        ''' </summary>
        Public Property k() As String
            Get
                Return Me.kField
            End Get
            Set
                Me.kField = value
            End Set
        End Property
        
        Public Property v() As String
            Get
                Return Me.vField
            End Get
            Set
                Me.vField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a message string with an integer status. Because an Integer can never be Nothing, the
    ''' status element's presence is carried separately by statusSpecified rather than by the value
    ''' itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class InstallResponse
        
        Private msgField As String
        
        Private statusField As Integer
        
        ''' <summary>
        ''' XmlSerializer sets this to True when it finds a status element on read, and checks it on
        ''' write to decide whether to emit status at all.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        Public Property msg() As String
            Get
                Return Me.msgField
            End Get
            Set
                Me.msgField = value
            End Set
        End Property
        
        ''' <summary>
        ''' On a fresh instance status is 0, so a reader can't tell a real 0 from a missing element
        ''' by this value alone. Check statusSpecified first.
        ''' </summary>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself off the wire, while the serializer still pairs it with
        ''' status through the Specified suffix. Example: status = 0 with statusSpecified False
        ''' writes only msg; setting statusSpecified True adds a status element holding 0.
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
    ''' Pairs a name with raw bytes. The bytes travel as base64 text inside one element rather than
    ''' as nested XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class FileInstaller
        
        Private dataField() As Byte
        
        Private nameField As String
        
        ''' <summary>
        ''' The base64Binary data type makes the serializer encode the array on write and decode it
        ''' on read. Every 3 bytes become 4 characters, so a 300-byte array is sent as 400
        ''' characters. A Nothing array leaves the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property data() As Byte()
            Get
                Return Me.dataField
            End Get
            Set
                ' The setter keeps the caller's array reference, so changes the caller makes to
                ' that array afterwards show up in this property and in whatever is serialized
                ' later.
                Me.dataField = value
            End Set
        End Property
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Combines a name string with an enabled flag and an integer id. Each value-type member has
    ''' its own Specified flag, while name needs none because Nothing already marks it absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class Company
        
        Private enabledField As Boolean
        
        ''' <summary>
        ''' Starts False, so enabled is never sent until this is set True.
        ''' </summary>
        Private enabledFieldSpecified As Boolean
        
        Private idField As Integer
        
        Private idFieldSpecified As Boolean
        
        Private nameField As String
        
        Public Property enabled() As Boolean
            Get
                Return Me.enabledField
            End Get
            Set
                Me.enabledField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unless enabledSpecified is True, the enabled element is omitted. A freshly built Company
        ''' with enabled = False therefore sends no enabled element at all, rather than an explicit
        ''' false.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property enabledSpecified() As Boolean
            Get
                Return Me.enabledFieldSpecified
            End Get
            Set
                Me.enabledFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The id travels only when idSpecified is True. Assigning id does not set that flag.
        ''' </summary>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' On a received Company, idSpecified False means the XML had no id element, and id then
        ''' reads 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds three strings, name, surname and username, which need no flags. The Boolean disabled
    ''' and the integer id each carry a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class User
        
        Private disabledField As Boolean
        
        Private disabledFieldSpecified As Boolean
        
        Private idField As Integer
        
        Private idFieldSpecified As Boolean
        
        Private nameField As String
        
        Private surnameField As String
        
        Private usernameField As String
        
        Public Property disabled() As Boolean
            Get
                Return Me.disabledField
            End Get
            Set
                Me.disabledField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this True whenever disabled must reach the service, even when its value is False.
        ''' Otherwise the element is dropped and the receiver sees nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property disabledSpecified() As Boolean
            Get
                Return Me.disabledFieldSpecified
            End Get
            Set
                Me.disabledFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other ids in this file, this is a plain Integer. Its presence is known only
        ''' from idSpecified.
        ''' </summary>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer pairs this flag with id by name, so renaming either property without the
        ''' other breaks that pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property surname() As String
            Get
                Return Me.surnameField
            End Get
            Set
                Me.surnameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing checks username for emptiness or format. A Nothing value is left out of the XML.
        ''' </summary>
        Public Property username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a description and a name string plus an integer id. Only the id has a presence flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class PortalGroup
        
        Private descriptionField As String
        
        Private idField As Integer
        
        Private idFieldSpecified As Boolean
        
        Private nameField As String
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A group read back without an id element has idSpecified False and id 0. Don't treat 0 as
        ''' a real id unless this is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a string and an integer version. Inside namespace adminService, the unqualified name
    ''' Application refers to this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class Application
        
        Private applicationField As String
        
        Private versionField As Integer
        
        Private versionFieldSpecified As Boolean
        
        Public Property application() As String
            Get
                Return Me.applicationField
            End Get
            Set
                Me.applicationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The version is an Integer with no range check here. Negative values serialize as they
        ''' are.
        ''' </summary>
        Public Property version() As Integer
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The version element is written only when this is True, and it is set True on read only
        ''' when the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property versionSpecified() As Boolean
            Get
                Return Me.versionFieldSpecified
            End Get
            Set
                Me.versionFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Declares no members, so an instance serializes to an empty element in the types namespace
    ''' and has nothing to fill on read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class DynamicBase
    End Class
    
    ''' <summary>
    ''' Holds a filename, a content type string and raw content bytes. Within namespace
    ''' adminService, the unqualified name File resolves to this class, so file-system code written
    ''' here must spell out System.IO.File.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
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
        
        ''' <summary>
        ''' Stored as given, with nothing tying it to the actual bytes in content.
        ''' </summary>
        Public Property contenttype() As String
            Get
                Return Me.contenttypeField
            End Get
            Set
                Me.contenttypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Encoded as base64 exactly like FileInstaller.data. An empty array and a Nothing array
        ''' differ: the first writes an empty element, the second omits it.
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
    ''' Holds two strings, login_id and token, each stored and returned unchanged with no formatting
    ''' or validation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class LoginResult
        
        Private login_idField As String
        
        Private tokenField As String
        
        Public Property login_id() As String
            Get
                Return Me.login_idField
            End Get
            Set
                Me.login_idField = value
            End Set
        End Property
        
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a list of records and messages plus integer counters, each counter with its own
    ''' Specified flag. Nothing here keeps count_recs equal to recs.Length or relates page, page_len
    ''' and total_recs, so treat them as whatever the XML held.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class ResponseGetApiServices
        
        Private count_recsField As Integer
        
        Private count_recsFieldSpecified As Boolean
        
        ''' <summary>
        ''' May be Nothing when the messages element was absent. Individual entries may also be
        ''' Nothing, because items are nullable.
        ''' </summary>
        Private messagesField() As Message
        
        Private pageField As Integer
        
        Private pageFieldSpecified As Boolean
        
        Private page_lenField As Integer
        
        Private page_lenFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same nullability as messagesField: both the array and any of its entries can be Nothing.
        ''' </summary>
        Private recsField() As DataObject
        
        Private statusField As Integer
        
        Private statusFieldSpecified As Boolean
        
        Private total_recsField As Integer
        
        Private total_recsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Defaults to 0. Check count_recsSpecified before relying on it.
        ''' </summary>
        Public Property count_recs() As Integer
            Get
                Return Me.count_recsField
            End Get
            Set
                Me.count_recsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer links this flag to count_recs by the Specified suffix, and XmlIgnore
        ''' keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property count_recsSpecified() As Boolean
            Get
                Return Me.count_recsFieldSpecified
            End Get
            Set
                Me.count_recsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Wraps the array in a messages element whose children are unqualified item elements.
        ''' IsNullable lets a Nothing entry go out as an item marked xsi:nil, so positions survive.
        ''' Example: {m1, Nothing, m2} writes three items with the middle one nil, and reading gives
        ''' back three entries with index 1 Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=True, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messages() As Message()
            Get
                Return Me.messagesField
            End Get
            Set
                Me.messagesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other counters, a bare 0 here may mean the element was missing. pageSpecified
        ''' tells them apart.
        ''' </summary>
        Public Property page() As Integer
            Get
                Return Me.pageField
            End Get
            Set
                Me.pageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True when page must be sent, including a page of 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageSpecified() As Boolean
            Get
                Return Me.pageFieldSpecified
            End Get
            Set
                Me.pageFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No relation to recs.Length is enforced. A short final page can hold fewer records than
        ''' this value.
        ''' </summary>
        Public Property page_len() As Integer
            Get
                Return Me.page_lenField
            End Get
            Set
                Me.page_lenField = value
            End Set
        End Property
        
        ''' <summary>
        ''' False on read when page_len was absent. page_len then reads 0, and dividing by it would
        ''' throw DivideByZeroException for integer division.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property page_lenSpecified() As Boolean
            Get
                Return Me.page_lenFieldSpecified
            End Get
            Set
                Me.page_lenFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Mapped the same way as messages, with unqualified item children that may be nil. Callers
        ''' iterating recs must handle both a Nothing array and Nothing entries.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=True, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property recs() As DataObject()
            Get
                Return Me.recsField
            End Get
            Set
                Me.recsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Received as a plain integer. The meaning of particular values is not defined in this
        ''' code.
        ''' </summary>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Distinguishes an explicit status of 0 from a response with no status element.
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
        
        ''' <summary>
        ''' Independent of recs and count_recs. Nothing prevents a value smaller than count_recs.
        ''' </summary>
        Public Property total_recs() As Integer
            Get
                Return Me.total_recsField
            End Get
            Set
                Me.total_recsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with the other counters, read total_recs only when this is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property total_recsSpecified() As Boolean
            Get
                Return Me.total_recsFieldSpecified
            End Get
            Set
                Me.total_recsFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a single string. Arrays of these appear in ResponseGetApiServices.messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/admin/types")>  _
    Public Class Message
        
        Private msgField As String
        
        Public Property msg() As String
            Get
                Return Me.msgField
            End Get
            Set
                Me.msgField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The base AsyncCompletedEventArgs holds Error, Cancelled and UserState, and this class adds
    ''' the raw results array from the finished call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiAdd_user_to_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the call's return value. The array is kept by reference, not copied.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create the arguments. Callers pass results
        ''' even when the call failed, so the array may be present alongside an Error.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Recomputed on every read, with no caching: each access repeats both the error check and
        ''' the cast.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                ' Throws a TargetInvocationException wrapping Error when Error is set, otherwise
                ' an InvalidOperationException when Cancelled is True, so a failed or cancelled
                ' call never yields a value.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 makes Result return Nothing, an object of another type throws
                ' InvalidCastException, and an empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Follows the same pattern as apiAdd_user_to_companyCompletedEventArgs, exposing slot 0 as
    ''' ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiCreate_anagCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Handlers that only need to know whether the call failed can read Error or Cancelled
        ''' directly, which avoids the throw this getter performs.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result reads as ResponseApiServices after the base class checks for an error or a
    ''' cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiCreate_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' UserState, passed through the base constructor, lets a handler match this completion to
        ''' the request that started it.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as the other create operations. Only the class name and the event it serves
    ''' differ.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiCreate_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result also casts slot 0 to ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiCreate_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Stores results as given. Any index other than 0 is never read here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiCreate_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' If the call completed normally but slot 0 is Nothing, this returns Nothing without
        ''' throwing, so null-check the value.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The disable and enable classes that follow share one shape, and each exposes
    ''' ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_acla_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this inside a handler for a cancelled call throws, so check Cancelled first when
        ''' cancellation is expected.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Identical in layout to apiDisable_acla_companyCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_acla_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the per-user variant. Result behaves exactly as in the company
    ''' variant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_acla_company_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern: the results array is held until Result casts slot 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_acla_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result type ResponseApiServices. Error and cancellation surface only when Result is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_acla_portal_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as its siblings. The type exists so each operation's completed event gets its
    ''' own argument class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Follows the shared pattern, with Result typed as ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiDisable_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The enable classes mirror the disable classes one for one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_acla_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as apiEnable_acla_companyCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_acla_company_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result again yields ResponseApiServices, after the base class error and cancellation checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_acla_company_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the results reference until read. A second read of Result casts the same slot again.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_acla_portal_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the portal group variant above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_acla_portal_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result is typed ResponseApiServices. An InvalidCastException here means slot 0 held some
    ''' other type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_companyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The last of the classes whose Result is ResponseApiServices. The remaining classes return
    ''' ResponseGetApiServices instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiEnable_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Unlike the classes above, Result here casts slot 0 to ResponseGetApiServices, which carries
    ''' records and paging counters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_branch_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading this as ResponseApiServices instead would throw InvalidCastException,
                ' because the types differ.
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result is typed ResponseGetApiServices. Its recs array and entries may still be Nothing even
    ''' when no error occurred.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_branchesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same list-style result. Check the counters' Specified flags before paging.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_group_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result yields ResponseGetApiServices after the shared error and cancellation check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_groupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern for the office-level user list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_office_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Final list-style completion class. Its Result is cast from slot 0 like all the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class apiGet_company_officesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseGetApiServices
            Get
                ' The error check comes before the cast, so a failed call reports its own
                ' exception rather than a misleading cast error on a missing result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseGetApiServices)
            End Get
        End Property
    End Class
    
End Namespace
