' Declares the message types exchanged with a SOAP web service and the event-argument classes that
' carry each asynchronous call's outcome to its handler. The data classes are field-backed
' property bags that XmlSerializer writes to and reads from XML in one shared types namespace.
' Each integer member has a companion Boolean flag that decides whether the integer appears in the
' XML. Each CompletedEventArgs class is built from one asynchronous call's raw results array plus
' any error or cancellation. Its Result property rethrows a failure before casting the first array
' slot to that call's response type.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PwServiceWSME
    
    ''' <summary>
    ''' XmlType places this type in the shared types namespace so element names match the service
    ''' schema. Serializable allows runtime serialization of the private fields. DebuggerStepThrough
    ''' makes the debugger step over these accessors. DesignerCategory("code") makes Visual Studio
    ''' open the file in code view. The same four attributes are repeated on every data class below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class ReturnDict2
        
        ''' <summary>
        ''' Because this is a reference type, Nothing here means XmlSerializer leaves the errcod
        ''' element out entirely, so no companion Specified flag is needed.
        ''' </summary>
        Private errcodField As String
        
        ''' <summary>
        ''' An Integer cannot be Nothing, so a missing retcod element and a received value of 0 look
        ''' identical here; retcodFieldSpecified is what tells them apart.
        ''' </summary>
        Private retcodField As Integer
        
        ''' <summary>
        ''' Starts as False, so a freshly built object omits retcod when serialized until a caller
        ''' sets the flag.
        ''' </summary>
        Private retcodFieldSpecified As Boolean
        
        Public Property errcod() As String
            Get
                Return Me.errcodField
            End Get
            Set
                ' Setting errcod does not affect retcod or its flag; each member is written or
                ' omitted independently.
                Me.errcodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning this property does not set retcodSpecified. A caller who sets retcod = 5 but
        ''' leaves the flag False still sends no retcod element.
        ''' </summary>
        Public Property retcod() As Integer
            Get
                Return Me.retcodField
            End Get
            Set
                Me.retcodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer treats a Boolean named memberSpecified as the presence switch for that
        ''' member. When serializing, False suppresses the retcod element. When deserializing, the
        ''' serializer sets it True if the element was present. XmlIgnore keeps the flag itself out
        ''' of the XML. Example: a reply without retcod yields retcod = 0 with retcodSpecified =
        ''' False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property retcodSpecified() As Boolean
            Get
                Return Me.retcodFieldSpecified
            End Get
            Set
                ' Clearing this flag on an object that already holds a value hides that value from
                ' serialization without erasing it from retcodField.
                Me.retcodFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as ReturnDict2, plus an optional bp090_id integer guarded by its own Specified
    ''' flag. The two integer members are switched on and off independently.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class ReturnDict
        
        ''' <summary>
        ''' Defaults to 0 like retcodField, so a zero read back here is only meaningful when
        ''' bp090_idFieldSpecified is True.
        ''' </summary>
        Private bp090_idField As Integer
        
        ''' <summary>
        ''' Backs bp090_idSpecified; both integers keep separate presence state, so a reply may
        ''' carry retcod without bp090_id, or the reverse.
        ''' </summary>
        Private bp090_idFieldSpecified As Boolean
        
        Private errcodField As String
        
        Private retcodField As Integer
        
        Private retcodFieldSpecified As Boolean
        
        ''' <summary>
        ''' Writing the value leaves bp090_idSpecified unchanged, so callers building a request must
        ''' set both for the element to be sent.
        ''' </summary>
        Public Property bp090_id() As Integer
            Get
                Return Me.bp090_idField
            End Get
            Set
                Me.bp090_idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Presence switch for bp090_id following the same Specified convention: False means
        ''' omitted on write, and on read it reports whether the element arrived.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bp090_idSpecified() As Boolean
            Get
                Return Me.bp090_idFieldSpecified
            End Get
            Set
                Me.bp090_idFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the element. Because errcod is a string with no Specified flag, an empty
        ''' string and a missing element are kept distinct.
        ''' </summary>
        Public Property errcod() As String
            Get
                Return Me.errcodField
            End Get
            Set
                Me.errcodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Behaves exactly as in ReturnDict2: the value alone does not decide whether retcod is
        ''' serialized.
        ''' </summary>
        Public Property retcod() As Integer
            Get
                Return Me.retcodField
            End Get
            Set
                Me.retcodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Governs only retcod; it does not affect bp090_id, whose presence is tracked separately.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property retcodSpecified() As Boolean
            Get
                Return Me.retcodFieldSpecified
            End Get
            Set
                Me.retcodFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single text value. ResponseApiServices uses arrays of it to return any number of
    ''' messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class Message
        
        ''' <summary>
        ''' Nothing causes the msg element to be omitted rather than written empty.
        ''' </summary>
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
    ''' One key/value pair of strings. DataObject groups any number of them to carry loosely
    ''' structured results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class DataItem
        
        ''' <summary>
        ''' No uniqueness is enforced: a DataObject may hold several items with the same k, and
        ''' their array order is kept as received.
        ''' </summary>
        Private kField As String
        
        Private vField As String
        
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
    ''' Holds a variable-length list of DataItem pairs serialized as a wrapped XML array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class DataObject
        
        ''' <summary>
        ''' Nothing and an empty array are both possible. With Nothing the wrapper element is left
        ''' out, while an empty array writes a wrapper with no children.
        ''' </summary>
        Private itemsField() As DataItem
        
        ''' <summary>
        ''' Each array entry is written as an element named item. IsNullable makes a Nothing entry
        ''' appear as an xsi:nil element instead of being dropped, so positions survive a round
        ''' trip. Unqualified writes item without the types namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=true, Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property items() As DataItem()
            Get
                ' Returns the stored array itself, so a caller that changes its elements changes
                ' this object's contents as well.
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Common response for the import_services operations: a status code with its presence flag, an
    ''' optional list of messages and an optional DataObject payload.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class ResponseApiServices
        
        ''' <summary>
        ''' Nothing when the service sent no data element; handlers must check before reading items.
        ''' </summary>
        Private dataField As DataObject
        
        ''' <summary>
        ''' Each message is serialized as an item element under the messages wrapper, following the
        ''' nullable and unqualified rules set on the property.
        ''' </summary>
        Private messagesField() As Message
        
        ''' <summary>
        ''' Same presence caveat as the retcod fields: 0 is indistinguishable from absent unless
        ''' statusFieldSpecified is True.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' Backs statusSpecified and starts False, so status is omitted on write until this flag is
        ''' set.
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
        
        ''' <summary>
        ''' Mirrors the DataObject items mapping: the element is named item, Nothing entries become
        ''' nil elements, and names are unqualified.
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
        
        ''' <summary>
        ''' Setting status alone does not make it serialize; statusSpecified must also be True.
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
        ''' Presence switch for status under the Specified convention. After a reply is read, True
        ''' means the status element was actually present.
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
    ''' Reply for carica_traduzioni_procedura: a text message and a status code, with the status
    ''' guarded by its own Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class ResponseCaricaTraduzioniProc
        
        ''' <summary>
        ''' Plain string with no presence flag; Nothing means the element was absent.
        ''' </summary>
        Private msgField As String
        
        ''' <summary>
        ''' Defaults to 0, so it must be read together with statusSpecified to tell absent from
        ''' zero.
        ''' </summary>
        Private statusField As Integer
        
        Private statusFieldSpecified As Boolean
        
        Public Property msg() As String
            Get
                Return Me.msgField
            End Get
            Set
                Me.msgField = value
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
        ''' Switch for whether status is written, and, after reading, whether it arrived, as in
        ''' ResponseApiServices.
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
    ''' Key/value pair with the same shape as DataItem. It is a distinct type that the serializer
    ''' maps separately and only I18nCatalog uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class I18nCatalogItem
        
        Private kField As String
        
        Private vField As String
        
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
    ''' Wrapped list of I18nCatalogItem pairs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/pw/types")>  _
    Public Class I18nCatalog
        
        ''' <summary>
        ''' As with DataObject, Nothing omits the wrapper element and the stored array is returned
        ''' without copying.
        ''' </summary>
        Private itemsField() As I18nCatalogItem
        
        ''' <summary>
        ''' Entries are named item, but unlike DataObject no nullable or unqualified setting is
        ''' given, so the serializer applies its defaults for Nothing entries and namespace form.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property items() As I18nCatalogItem()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Inherits error, cancellation and user-state handling from AsyncCompletedEventArgs and adds a
    ''' typed Result for the aggiorna_dsn_procedura call. The remaining completion classes follow
    ''' the same pattern and differ only in the response type they cast to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class aggiorna_dsn_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the call. The response object is expected at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create these arguments; handlers only read
        ''' them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class records exception, cancelled and userState; these are what
            ' RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            ' Kept as given without inspection; its contents are not touched until Result is read.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed access to the reply. Each read goes through the error check again, so a failed
        ''' call throws on every access rather than only the first.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnDict2
            Get
                ' Must run before the cast. If the call failed it throws a
                ' TargetInvocationException wrapping Error; if it was cancelled it throws
                ' InvalidOperationException. In either case results is never indexed, because it
                ' may not hold a valid reply.
                Me.RaiseExceptionIfNecessary
                ' CType throws InvalidCastException if slot 0 holds another type, and returns
                ' Nothing when slot 0 is Nothing.
                Return CType(Me.results(0),ReturnDict2)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for aggiorna_menu_procedura; like aggiorna_dsn_procedura, it yields a
    ''' ReturnDict2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class aggiorna_menu_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Error check first, then the cast of slot 0 to ReturnDict2, as in
        ''' aggiorna_dsn_proceduraCompletedEventArgs.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnDict2
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnDict2)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for carica_dettagli_procedura, also yielding ReturnDict2, so its
    ''' handler reads errcod and retcod the same way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class carica_dettagli_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnDict2
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnDict2)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for carica_traduzioni_procedura. It is the only class here whose result
    ''' is a ResponseCaricaTraduzioniProc.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class carica_traduzioni_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns msg and status. The handler should consult statusSpecified before trusting a
        ''' status of 0.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseCaricaTraduzioniProc
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseCaricaTraduzioniProc)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' First of eight import_services completion classes, all typed to ResponseApiServices; they
    ''' differ only by operation name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesAdd_user_to_groupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The returned object may have data, messages or both set to Nothing, depending on what
        ''' the reply contained.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseApiServices
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseApiServices)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for import_servicesCreate_group, with the same ResponseApiServices
    ''' result and the same error-first access.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesCreate_groupCompletedEventArgs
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
    ''' Completion arguments for import_servicesCreate_user; Result behaves as in the other
    ''' import_services classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesCreate_userCompletedEventArgs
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
    ''' Completion arguments for import_servicesImport_favourites, typed to ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesImport_favouritesCompletedEventArgs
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
    ''' Completion arguments for import_servicesRemove_all_acla_to_group, with the same error check
    ''' and slot-0 cast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesRemove_all_acla_to_groupCompletedEventArgs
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
    ''' Completion arguments for import_servicesRemove_all_acla_to_user, mirroring the group variant
    ''' above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesRemove_all_acla_to_userCompletedEventArgs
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
    ''' Completion arguments for import_servicesSet_acla_to_group, typed to ResponseApiServices.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesSet_acla_to_groupCompletedEventArgs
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
    ''' Completion arguments for import_servicesSet_acla_to_user; it is the last of the eight
    ''' classes that share the ResponseApiServices result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class import_servicesSet_acla_to_userCompletedEventArgs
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
    ''' Completion arguments for registra_procedura. It is the only class here whose result is
    ''' ReturnDict, so it is the only one that also exposes bp090_id.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class registra_proceduraCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A handler should check bp090_idSpecified before using bp090_id, because 0 is also the
        ''' value left when the element is absent.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnDict
            Get
                Me.RaiseExceptionIfNecessary
                ' Same order as the other classes: the error check has already thrown on failure
                ' or cancellation before slot 0 is cast.
                Return CType(Me.results(0),ReturnDict)
            End Get
        End Property
    End Class
    
End Namespace
