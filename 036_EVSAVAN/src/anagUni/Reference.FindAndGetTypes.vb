' Defines the XML message shapes used by the anagUni web service client, plus the event-argument
' types that deliver its asynchronous results. The caller fills a request class (name ending in
' In), and XmlSerializer writes it as elements named after its public properties. Reply classes
' (ending in Out) are filled back from the response the same way. The top-level replies pair a
' codice and descrizione with an optional dati payload. When an asynchronous call completes, its
' raw result array is wrapped in a CompletedEventArgs class, whose Result property rethrows any
' recorded failure and then casts element 0 to the matching reply type. Option Strict Off allows
' implicit narrowing and late binding, though the only conversions written here are the explicit
' CType calls.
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
    ''' Reply holding only codice and descrizione, with no dati payload;
    ''' issubscribedCompletedEventArgs.Result returns it. XmlType sets only the namespace, so the
    ''' XML type name comes from the class name, and renaming the class changes that name.
    ''' Serializable lets runtime serialization copy the private backing fields. DebuggerStepThrough
    ''' makes the debugger step over the trivial accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUSrvResNd
        
        ''' <summary>
        ''' When left Nothing, XmlSerializer omits the codice element instead of writing an empty
        ''' one. When reading, a missing element leaves this Nothing, which callers must tell apart
        ''' from an empty string.
        ''' </summary>
        Private codiceField As String
        
        Private descrizioneField As String
        
        ''' <summary>
        ''' Accessor pair with no validation or trimming; whatever text arrives is stored as is, and
        ''' interpreting it is left entirely to the caller.
        ''' </summary>
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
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
    ''' Payload of objAUIsDeletableOut.dati. All three values are strings, so any yes/no or numeric
    ''' meaning they carry must be parsed by the caller. Nothing here converts or checks them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiIsDeletableOut
        
        Private anag_eliminabileField As String
        
        Private anag_presenteField As String
        
        Private messaggioField As String
        
        ''' <summary>
        ''' Kept as String rather than Boolean, so any text the reply contains is accepted without a
        ''' deserialization error.
        ''' </summary>
        Public Property anag_eliminabile() As String
            Get
                Return Me.anag_eliminabileField
            End Get
            Set
                Me.anag_eliminabileField = value
            End Set
        End Property
        
        Public Property anag_presente() As String
            Get
                Return Me.anag_presenteField
            End Get
            Set
                Me.anag_presenteField = value
            End Set
        End Property
        
        Public Property messaggio() As String
            Get
                Return Me.messaggioField
            End Get
            Set
                Me.messaggioField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply read back by isdeletableCompletedEventArgs.Result. Unlike the array-valued replies,
    ''' dati is a single nested element here, so there is no item wrapper and at most one payload
    ''' per reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUIsDeletableOut
        
        Private codiceField As String
        
        ''' <summary>
        ''' Nothing when the reply lacks a dati element. Nothing in this class requires a payload
        ''' alongside codice and descrizione, so test it before reading its members.
        ''' </summary>
        Private datiField As datiIsDeletableOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        Public Property dati() As datiIsDeletableOut
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request sending one id_anagrafica and a procedura. id_anagrafica is text, so a numeric
    ''' identifier goes out exactly as the caller formatted it, leading zeros included, with no
    ''' range check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUIsDeletableIn
        
        Private id_anagraficaField As String
        
        ''' <summary>
        ''' objAUTripletta is serialized as a nested procedura element. Six of the seven request
        ''' classes here carry this member; objAUfindAnagIn is the one without it.
        ''' </summary>
        Private proceduraField As objAUTripletta
        
        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of objAUInsertStoriciOut.dati. Each entry carries its own codice and descrizione,
    ''' in addition to the pair on the enclosing reply, so the two levels must be read separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiInsertStoriciOut
        
        Private codiceField As String
        
        ''' <summary>
        ''' Plain string with no format imposed here; any parsing, and the culture rules that go
        ''' with it, belongs to the caller.
        ''' </summary>
        Private dataField As String
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        Public Property data() As String
            Get
                Return Me.dataField
            End Get
            Set
                Me.dataField = value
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
    ''' Reply read back by insert_storiciCompletedEventArgs.Result. Its dati is an array, so one
    ''' reply can return several datiInsertStoriciOut entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUInsertStoriciOut
        
        Private codiceField As String
        
        ''' <summary>
        ''' Nothing when the reply has no dati element at all. An empty array means the wrapper was
        ''' present but held no item children, so check for both before indexing.
        ''' </summary>
        Private datiField() As datiInsertStoriciOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each entry travels as an item child inside a dati wrapper, not as an element named after
        ''' the entry type. For example, a reply whose dati holds three item elements yields an
        ''' array of length 3, indexed 0 to 2.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property dati() As datiInsertStoriciOut()
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request with five members, all strings except procedura. It shares id_anagrafica, id_ses and
    ''' procedura with other requests and adds anagrafiche and flg_priorita_storico_db.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUInsertStoriciIn
        
        ''' <summary>
        ''' A single string, unlike the AnagraficaWS array of the same name in datiFindOut. Whatever
        ''' it carries is sent as one text value, with no structure imposed by this class.
        ''' </summary>
        Private anagraficheField As String
        
        ''' <summary>
        ''' Sent as text, so only the exact string the caller sets reaches the XML; no default value
        ''' is supplied when it is left Nothing.
        ''' </summary>
        Private flg_priorita_storico_dbField As String
        
        Private id_anagraficaField As String
        
        ''' <summary>
        ''' id_ses appears in five of the request classes, always as a String. A value obtained once
        ''' can be assigned to each of them without conversion.
        ''' </summary>
        Private id_sesField As String
        
        Private proceduraField As objAUTripletta
        
        Public Property anagrafiche() As String
            Get
                Return Me.anagraficheField
            End Get
            Set
                Me.anagraficheField = value
            End Set
        End Property
        
        Public Property flg_priorita_storico_db() As String
            Get
                Return Me.flg_priorita_storico_dbField
            End Get
            Set
                Me.flg_priorita_storico_dbField = value
            End Set
        End Property
        
        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
        
        Public Property id_ses() As String
            Get
                Return Me.id_sesField
            End Get
            Set
                Me.id_sesField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of objAUGetProcForAnagOut.dati, made of four independent strings. Nothing here
    ''' links or validates them against each other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiGetProcForAnagOut
        
        Private ambienteField As String
        
        Private dbnameField As String
        
        ''' <summary>
        ''' A String rather than a Boolean: XmlSerializer would accept only true, false, 1 or 0 for
        ''' a Boolean and throw on anything else, whereas a string takes whatever text arrives.
        ''' </summary>
        Private flg_syncField As String
        
        Private sigla_proceduraField As String
        
        Public Property ambiente() As String
            Get
                Return Me.ambienteField
            End Get
            Set
                Me.ambienteField = value
            End Set
        End Property
        
        Public Property dbname() As String
            Get
                Return Me.dbnameField
            End Get
            Set
                Me.dbnameField = value
            End Set
        End Property
        
        Public Property flg_sync() As String
            Get
                Return Me.flg_syncField
            End Get
            Set
                Me.flg_syncField = value
            End Set
        End Property
        
        Public Property sigla_procedura() As String
            Get
                Return Me.sigla_proceduraField
            End Get
            Set
                Me.sigla_proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply read back by get_proc_for_anagCompletedEventArgs.Result. It has the same codice, dati
    ''' and descrizione layout as the other array-valued replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUGetProcForAnagOut
        
        Private codiceField As String
        
        ''' <summary>
        ''' Holds one datiGetProcForAnagOut per item child. Nothing when dati is absent from the
        ''' reply.
        ''' </summary>
        Private datiField() As datiGetProcForAnagOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property dati() As datiGetProcForAnagOut()
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request carrying id_anagrafica, id_ses and procedura. It is the same as objAUIsDeletableIn
    ''' except for the added id_ses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUGetProcForAnagIn
        
        Private id_anagraficaField As String
        
        Private id_sesField As String
        
        Private proceduraField As objAUTripletta
        
        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
        
        Public Property id_ses() As String
            Get
                Return Me.id_sesField
            End Get
            Set
                Me.id_sesField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply returned by get_all_not_syncCompletedEventArgs.Result. Its dati is an array of
    ''' AnagraficaWS records instead of a dedicated dati type, so the records reach the caller
    ''' directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAnagraficheOut
        
        Private codiceField As String
        
        ''' <summary>
        ''' AnagraficaWS entries, one per item child under dati. An absent wrapper leaves Nothing
        ''' rather than a zero-length array.
        ''' </summary>
        Private datiField() As AnagraficaWS
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property dati() As AnagraficaWS()
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request with flg_all_storici, id_ses and procedura. Unlike objAUGetIn, it has no
    ''' id_anagrafica or data member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUGetAllNotSyncIn
        
        Private flg_all_storiciField As String
        
        Private id_sesField As String
        
        Private proceduraField As objAUTripletta
        
        Public Property flg_all_storici() As String
            Get
                Return Me.flg_all_storiciField
            End Get
            Set
                Me.flg_all_storiciField = value
            End Set
        End Property
        
        Public Property id_ses() As String
            Get
                Return Me.id_sesField
            End Get
            Set
                Me.id_sesField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Payload of objAUGetOut.dati, holding one AnagraficaWS as attuale and one Storico as storico.
    ''' The two are independent properties, and either is Nothing when its element is missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiGetOut
        
        Private attualeField As AnagraficaWS
        
        Private storicoField As Storico
        
        Public Property attuale() As AnagraficaWS
            Get
                Return Me.attualeField
            End Get
            Set
                Me.attualeField = value
            End Set
        End Property
        
        Public Property storico() As Storico
            Get
                Return Me.storicoField
            End Get
            Set
                Me.storicoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply read back by getCompletedEventArgs.Result. Its single dati element wraps datiGetOut.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUGetOut
        
        Private codiceField As String
        
        Private datiField As datiGetOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        Public Property dati() As datiGetOut
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request whose flg_all_storici, id_ses and procedura match objAUGetAllNotSyncIn, plus data
    ''' and id_anagrafica. Both extra members are plain strings with no format or check applied.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUGetIn
        
        Private dataField As String
        
        Private flg_all_storiciField As String
        
        Private id_anagraficaField As String
        
        Private id_sesField As String
        
        Private proceduraField As objAUTripletta
        
        Public Property data() As String
            Get
                Return Me.dataField
            End Get
            Set
                Me.dataField = value
            End Set
        End Property
        
        Public Property flg_all_storici() As String
            Get
                Return Me.flg_all_storiciField
            End Get
            Set
                Me.flg_all_storiciField = value
            End Set
        End Property
        
        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
        
        Public Property id_ses() As String
            Get
                Return Me.id_sesField
            End Get
            Set
                Me.id_sesField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of objAUfindAnagOut.dati, made of ten strings. Its member names differ from
    ''' objAUfindAnagIn's (for example codicefiscale against codice_fiscale, and partitaiva_es
    ''' against partita_iva_estera), so code that maps request fields to result fields must pair
    ''' them by hand.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datifindAnagOut
        
        Private codicefiscaleField As String
        
        Private codicefiscale_esField As String
        
        Private cognomeragsocField As String
        
        Private denominazioneField As String
        
        Private id_anagraficaField As String
        
        Private id_aziendaField As String
        
        Private id_masterField As String
        
        Private nomeField As String
        
        Private partitaivaField As String
        
        Private partitaiva_esField As String
        
        Public Property codicefiscale() As String
            Get
                Return Me.codicefiscaleField
            End Get
            Set
                Me.codicefiscaleField = value
            End Set
        End Property
        
        Public Property codicefiscale_es() As String
            Get
                Return Me.codicefiscale_esField
            End Get
            Set
                Me.codicefiscale_esField = value
            End Set
        End Property
        
        Public Property cognomeragsoc() As String
            Get
                Return Me.cognomeragsocField
            End Get
            Set
                Me.cognomeragsocField = value
            End Set
        End Property
        
        Public Property denominazione() As String
            Get
                Return Me.denominazioneField
            End Get
            Set
                Me.denominazioneField = value
            End Set
        End Property
        
        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
        
        Public Property id_azienda() As String
            Get
                Return Me.id_aziendaField
            End Get
            Set
                Me.id_aziendaField = value
            End Set
        End Property
        
        Public Property id_master() As String
            Get
                Return Me.id_masterField
            End Get
            Set
                Me.id_masterField = value
            End Set
        End Property
        
        Public Property nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property partitaiva() As String
            Get
                Return Me.partitaivaField
            End Get
            Set
                Me.partitaivaField = value
            End Set
        End Property
        
        Public Property partitaiva_es() As String
            Get
                Return Me.partitaiva_esField
            End Get
            Set
                Me.partitaiva_esField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply read back by findAnagCompletedEventArgs.Result. It uses the codice, dati and
    ''' descrizione layout, with dati as an array of datifindAnagOut.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUfindAnagOut
        
        Private codiceField As String
        
        Private datiField() As datifindAnagOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the only array property here that sets Form Unqualified, so its item elements
        ''' are read and written without a namespace. If a reply namespace-qualified them, they
        ''' would not be matched to this array.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dati() As datifindAnagOut()
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Request for findAnag, made only of strings and with no procedura or id_ses. Every member is
    ''' optional in the sense that a Nothing value simply leaves its element out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUfindAnagIn
        
        Private codice_fiscaleField As String
        
        Private denominazioneField As String
        
        ''' <summary>
        ''' Kept as text along with pagina. For example, pagina "3" and lunghezza_pag "20" go out as
        ''' those literal strings, and values such as "0", "-1" or "abc" also pass unchanged,
        ''' because no arithmetic or range check happens here.
        ''' </summary>
        Private lunghezza_pagField As String
        
        Private paginaField As String
        
        Private partita_ivaField As String
        
        Private partita_iva_esteraField As String
        
        Public Property codice_fiscale() As String
            Get
                Return Me.codice_fiscaleField
            End Get
            Set
                Me.codice_fiscaleField = value
            End Set
        End Property
        
        Public Property denominazione() As String
            Get
                Return Me.denominazioneField
            End Get
            Set
                Me.denominazioneField = value
            End Set
        End Property
        
        Public Property lunghezza_pag() As String
            Get
                Return Me.lunghezza_pagField
            End Get
            Set
                Me.lunghezza_pagField = value
            End Set
        End Property
        
        Public Property pagina() As String
            Get
                Return Me.paginaField
            End Get
            Set
                Me.paginaField = value
            End Set
        End Property
        
        Public Property partita_iva() As String
            Get
                Return Me.partita_ivaField
            End Get
            Set
                Me.partita_ivaField = value
            End Set
        End Property
        
        Public Property partita_iva_estera() As String
            Get
                Return Me.partita_iva_esteraField
            End Get
            Set
                Me.partita_iva_esteraField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Payload of objAUFindOut.dati. It combines an AnagraficaWS array with two strings,
    ''' id_selezione and url_servizio, which are stored as received.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiFindOut
        
        Private anagraficheField() As AnagraficaWS
        
        Private id_selezioneField As String
        
        Private url_servizioField As String
        
        ''' <summary>
        ''' Each AnagraficaWS entry is an item child under an anagrafiche wrapper. Two item children
        ''' give an array of length 2, and a missing wrapper leaves Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property anagrafiche() As AnagraficaWS()
            Get
                Return Me.anagraficheField
            End Get
            Set
                Me.anagraficheField = value
            End Set
        End Property
        
        Public Property id_selezione() As String
            Get
                Return Me.id_selezioneField
            End Get
            Set
                Me.id_selezioneField = value
            End Set
        End Property
        
        Public Property url_servizio() As String
            Get
                Return Me.url_servizioField
            End Get
            Set
                Me.url_servizioField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply read back by findCompletedEventArgs.Result. Its dati is a single datiFindOut, not an
    ''' array, so any list of records sits one level deeper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUFindOut
        
        Private codiceField As String
        
        Private datiField As datiFindOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        Public Property dati() As datiFindOut
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' The largest request here, with twelve members. Its spellings codicefiscale, partitaiva and
    ''' partitaiva_es match datifindAnagOut rather than objAUfindAnagIn. Every member except
    ''' procedura is a string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUFindIn
        
        Private codice_layoutField As String
        
        Private codicefiscaleField As String
        
        Private denominazioneField As String
        
        ''' <summary>
        ''' This and the other flg_ members are strings, so the caller chooses the exact text sent.
        ''' A Boolean member would instead always serialize as true or false.
        ''' </summary>
        Private flg_all_storiciField As String
        
        Private flg_modificaField As String
        
        Private flg_ricerca_puntuale_denomField As String
        
        Private flg_uiField As String
        
        Private id_sesField As String
        
        Private partitaivaField As String
        
        Private partitaiva_esField As String
        
        Private proceduraField As objAUTripletta
        
        Private selezioneField As String
        
        Public Property codice_layout() As String
            Get
                Return Me.codice_layoutField
            End Get
            Set
                Me.codice_layoutField = value
            End Set
        End Property
        
        Public Property codicefiscale() As String
            Get
                Return Me.codicefiscaleField
            End Get
            Set
                Me.codicefiscaleField = value
            End Set
        End Property
        
        Public Property denominazione() As String
            Get
                Return Me.denominazioneField
            End Get
            Set
                Me.denominazioneField = value
            End Set
        End Property
        
        Public Property flg_all_storici() As String
            Get
                Return Me.flg_all_storiciField
            End Get
            Set
                Me.flg_all_storiciField = value
            End Set
        End Property
        
        Public Property flg_modifica() As String
            Get
                Return Me.flg_modificaField
            End Get
            Set
                Me.flg_modificaField = value
            End Set
        End Property
        
        Public Property flg_ricerca_puntuale_denom() As String
            Get
                Return Me.flg_ricerca_puntuale_denomField
            End Get
            Set
                Me.flg_ricerca_puntuale_denomField = value
            End Set
        End Property
        
        Public Property flg_ui() As String
            Get
                Return Me.flg_uiField
            End Get
            Set
                Me.flg_uiField = value
            End Set
        End Property
        
        Public Property id_ses() As String
            Get
                Return Me.id_sesField
            End Get
            Set
                Me.id_sesField = value
            End Set
        End Property
        
        Public Property partitaiva() As String
            Get
                Return Me.partitaivaField
            End Get
            Set
                Me.partitaivaField = value
            End Set
        End Property
        
        Public Property partitaiva_es() As String
            Get
                Return Me.partitaiva_esField
            End Get
            Set
                Me.partitaiva_esField = value
            End Set
        End Property
        
        Public Property procedura() As objAUTripletta
            Get
                Return Me.proceduraField
            End Get
            Set
                Me.proceduraField = value
            End Set
        End Property
        
        Public Property selezione() As String
            Get
                Return Me.selezioneField
            End Get
            Set
                Me.selezioneField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of objAUCreateBatchOut.dati. It pairs an AnagraficaWS with its own codice and
    ''' descrizione, so each entry of a batch reply can be inspected separately from the reply-level
    ''' pair.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiCreateBatchOut
        
        Private anagraficaField As AnagraficaWS
        
        Private codiceField As String
        
        Private descrizioneField As String
        
        Public Property anagrafica() As AnagraficaWS
            Get
                Return Me.anagraficaField
            End Get
            Set
                Me.anagraficaField = value
            End Set
        End Property
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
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
    ''' Reply read back by create_batchCompletedEventArgs.Result. Its dati array holds one
    ''' datiCreateBatchOut per item child.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUCreateBatchOut
        
        Private codiceField As String
        
        Private datiField() As datiCreateBatchOut
        
        Private descrizioneField As String
        
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property dati() As datiCreateBatchOut()
            Get
                Return Me.datiField
            End Get
            Set
                Me.datiField = value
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
    ''' Carries the outcome of the asynchronous create_batch call. The base AsyncCompletedEventArgs
    ''' holds the error, the cancellation flag and the user state, and this class adds the raw
    ''' results array. Result turns that array into a typed reply. The classes after this one repeat
    ''' the same pattern for each other call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class create_batchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the untyped values from the completed call. Only index 0 is ever read, so any
        ''' further entries are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build the event arguments. The array is stored
        ''' by reference, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Hands exception, cancelled and userState to AsyncCompletedEventArgs, which later
            ' decides whether Result may be read.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read repeats the check and the cast; nothing is cached, so the cost is small but
        ''' repeated.
        ''' </summary>
        Public ReadOnly Property Result() As objAUCreateBatchOut
            Get
                ' Throws before indexing: a TargetInvocationException wrapping the recorded error,
                ' or an InvalidOperationException if the call was cancelled. A failed call
                ' therefore surfaces as that exception rather than as an index or cast error.
                Me.RaiseExceptionIfNecessary
                ' CType from Object returns Nothing when element 0 is Nothing. It throws
                ' InvalidCastException if element 0 holds another type, so the results array must
                ' put the reply first.
                Return CType(Me.results(0),objAUCreateBatchOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as create_batchCompletedEventArgs, but Result is a plain String rather than a
    ''' reply class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class esegui_servizioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' For a String target, VB's CType on an Object uses the runtime string conversion,
                ' so a non-string primitive in element 0 is converted to text rather than
                ' rejected.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for find; Result yields objAUFindOut after the same error and cancellation
    ''' check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class findCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUFindOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUFindOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for findAnag; Result yields objAUfindAnagOut, whose dati items are the
    ''' unqualified ones.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class findAnagCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUfindAnagOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUfindAnagOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for get; Result yields objAUGetOut. Reading it on a cancelled call throws
    ''' instead of returning Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUGetOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUGetOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for get_all_not_sync; Result yields objAnagraficheOut, the reply whose dati
    ''' holds AnagraficaWS records directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_all_not_syncCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAnagraficheOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAnagraficheOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for get_proc_for_anag; Result yields objAUGetProcForAnagOut.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_proc_for_anagCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUGetProcForAnagOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUGetProcForAnagOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for insert_storici; Result yields objAUInsertStoriciOut with its array of
    ''' per-entry results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class insert_storiciCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUInsertStoriciOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUInsertStoriciOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for isdeletable; Result yields objAUIsDeletableOut, whose dati is a single
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class isdeletableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUIsDeletableOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUIsDeletableOut)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for issubscribed; Result yields objAUSrvResNd, so only codice and
    ''' descrizione are available to the handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class issubscribedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAUSrvResNd
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAUSrvResNd)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for login; Result yields objAULoginOut after the same check, and it throws
    ''' if the call failed or was cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class loginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As objAULoginOut
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),objAULoginOut)
            End Get
        End Property
    End Class
    
End Namespace
