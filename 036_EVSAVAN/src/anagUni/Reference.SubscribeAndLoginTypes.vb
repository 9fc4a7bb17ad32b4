' Defines the request and response shapes exchanged with a web service through XmlSerializer.
' Every class is a plain holder of string, nested-object or array properties, and each property
' reads and writes a private backing field with no checks. Every class ending in In carries a
' procedura of type objAUTripletta, and most of them also carry an id_ses, which datiLoginOut is
' the only response payload to return. Every class ending in Out has the same codice, dati,
' descrizione layout, with dati holding a payload specific to the operation. Lookup results nest
' AnagraficaWS, IndirizziWS, IndirizzoWS, Nazione, Storico and Identificativo, so changing one of
' these changes every response that embeds it.
Imports System.Xml.Serialization

Namespace anagUni
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objSyncAnagrafica
    
    ''' <summary>
    ''' Flags in these types are free strings. Nothing here limits them to a fixed set of values or
    ''' converts them to Boolean, so any text set by the caller is sent as it is, and any text the
    ''' service returns is stored as it is.
    ''' </summary>
    Private flg_rimuovi_associazioneField As String
    
    Private flg_syncField As String
    
    ''' <summary>
    ''' The same id_anagrafica name appears in objStoricoPresenteIn, objIdAnagrafica and
    ''' Identificativo. All of them are plain strings with no shared type, so a change to one format
    ''' is not carried over to the others.
    ''' </summary>
    Private id_anagraficaField As String
    
    ''' <summary>
    ''' XmlSerializer sees only the public property, so the XML element is named after the property
    ''' and the private field name never appears on the wire. Renaming a property breaks the XML
    ''' contract. Because the class is also marked Serializable, renaming a backing field breaks any
    ''' binary-serialized copies, since those record field names.
    ''' </summary>
    Public Property flg_rimuovi_associazione() As String
        Get
            Return Me.flg_rimuovi_associazioneField
        End Get
        Set
            ' The setter stores whatever it receives, including Nothing. By default XmlSerializer
            ' leaves out an element whose string value is Nothing, whereas an empty string is
            ' written as an empty element, and the service may treat the two differently.
            Me.flg_rimuovi_associazioneField = value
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
    
    Public Property id_anagrafica() As String
        Get
            Return Me.id_anagraficaField
        End Get
        Set
            Me.id_anagraficaField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUSyncIn
    
    ''' <summary>
    ''' One sync request carries a whole batch of objSyncAnagrafica entries. Each entry has its own
    ''' flags, so a single call can mix entries with different flag values.
    ''' </summary>
    Private anagraficheField() As objSyncAnagrafica
    
    Private id_sesField As String
    
    ''' <summary>
    ''' procedura is shared by every request type in this file. Its content is defined by
    ''' objAUTripletta, not here.
    ''' </summary>
    Private proceduraField As objAUTripletta
    
    ''' <summary>
    ''' XmlArrayItem("item") writes each entry as an item element inside an anagrafiche wrapper,
    ''' instead of naming each entry after its type. A Nothing array produces no wrapper at all,
    ''' while an empty array produces an empty wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
    Public Property anagrafiche() As objSyncAnagrafica()
        Get
            Return Me.anagraficheField
        End Get
        Set
            ' The array reference is stored without copying. If the caller changes the array's
            ' elements after setting the property but before serializing, those changes are what
            ' gets sent.
            Me.anagraficheField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class datiSubscribeOut
    
    ''' <summary>
    ''' uuid_server is the only payload of a subscribe response. It is kept as a string with no
    ''' format check, so any parsing into a Guid or similar type happens in the caller.
    ''' </summary>
    Private uuid_serverField As String
    
    Public Property uuid_server() As String
        Get
            Return Me.uuid_serverField
        End Get
        Set
            Me.uuid_serverField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUSubscribeOut
    
    ''' <summary>
    ''' codice and descrizione sit beside dati in every response type here. Nothing in these classes
    ''' ties their values to whether dati is filled, so readers should check dati for Nothing rather
    ''' than assume the codice value implies it.
    ''' </summary>
    Private codiceField As String
    
    ''' <summary>
    ''' After deserialization, dati is Nothing when the response has no dati element, because no
    ''' constructor here creates a default instance.
    ''' </summary>
    Private datiField As datiSubscribeOut
    
    Private descrizioneField As String
    
    Public Property codice() As String
        Get
            Return Me.codiceField
        End Get
        Set
            Me.codiceField = value
        End Set
    End Property
    
    Public Property dati() As datiSubscribeOut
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUSubscribeIn
    
    ''' <summary>
    ''' The subscribe request is the widest request type, and it is one of the two request types,
    ''' with objAULoginIn, that has no id_ses. Subscribe is therefore not tied to a session value
    ''' held in these objects.
    ''' </summary>
    Private desc_proceduraField As String
    
    Private dir_proceduraField As String
    
    ''' <summary>
    ''' flg_all_ind travels as text like the other flags. No default is assigned, so an unset value
    ''' is Nothing and is left out of the XML.
    ''' </summary>
    Private flg_all_indField As String
    
    ''' <summary>
    ''' layouts_gest_anag is a single string. Any list or structure encoded inside it is not split
    ''' or checked by this class.
    ''' </summary>
    Private layouts_gest_anagField As String
    
    Private proceduraField As objAUTripletta
    
    ''' <summary>
    ''' server_sub, server_url and url_connector are kept as strings, not Uri. A malformed address
    ''' is accepted here and fails only wherever it is eventually used.
    ''' </summary>
    Private server_subField As String
    
    Private server_urlField As String
    
    ''' <summary>
    ''' The three sezioni properties are separate single strings. If a property packs several
    ''' sections into one value, building and splitting that text is left to the callers on each
    ''' side.
    ''' </summary>
    Private sezioni_sincField As String
    
    Private sezioni_storicoField As String
    
    Private sezioni_visField As String
    
    Private url_connectorField As String
    
    Public Property desc_procedura() As String
        Get
            Return Me.desc_proceduraField
        End Get
        Set
            Me.desc_proceduraField = value
        End Set
    End Property
    
    Public Property dir_procedura() As String
        Get
            Return Me.dir_proceduraField
        End Get
        Set
            Me.dir_proceduraField = value
        End Set
    End Property
    
    Public Property flg_all_ind() As String
        Get
            Return Me.flg_all_indField
        End Get
        Set
            Me.flg_all_indField = value
        End Set
    End Property
    
    Public Property layouts_gest_anag() As String
        Get
            Return Me.layouts_gest_anagField
        End Get
        Set
            Me.layouts_gest_anagField = value
        End Set
    End Property
    
    ''' <summary>
    ''' procedura is typed the same way as in every other request. One objAUTripletta instance can
    ''' be assigned to several requests, but it is shared by reference, so changing it affects each
    ''' request that holds it.
    ''' </summary>
    Public Property procedura() As objAUTripletta
        Get
            Return Me.proceduraField
        End Get
        Set
            Me.proceduraField = value
        End Set
    End Property
    
    Public Property server_sub() As String
        Get
            Return Me.server_subField
        End Get
        Set
            Me.server_subField = value
        End Set
    End Property
    
    Public Property server_url() As String
        Get
            Return Me.server_urlField
        End Get
        Set
            Me.server_urlField = value
        End Set
    End Property
    
    Public Property sezioni_sinc() As String
        Get
            Return Me.sezioni_sincField
        End Get
        Set
            Me.sezioni_sincField = value
        End Set
    End Property
    
    Public Property sezioni_storico() As String
        Get
            Return Me.sezioni_storicoField
        End Get
        Set
            Me.sezioni_storicoField = value
        End Set
    End Property
    
    Public Property sezioni_vis() As String
        Get
            Return Me.sezioni_visField
        End Get
        Set
            Me.sezioni_visField = value
        End Set
    End Property
    
    Public Property url_connector() As String
        Get
            Return Me.url_connectorField
        End Get
        Set
            Me.url_connectorField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class datiStoricoPresenteOut
    
    ''' <summary>
    ''' storico is the only field of this payload. Any meaning beyond text, such as a yes/no answer,
    ''' is decided by whoever reads it.
    ''' </summary>
    Private storicoField As String
    
    Public Property storico() As String
        Get
            Return Me.storicoField
        End Get
        Set
            Me.storicoField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUStoricoPresenteOut
    
    Private codiceField As String
    
    ''' <summary>
    ''' Unlike the other response types, which each hold a single dati object, this one holds an
    ''' array. Readers must handle Nothing, an empty array and several entries.
    ''' </summary>
    Private datiField() As datiStoricoPresenteOut
    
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
    ''' As with the other arrays, entries serialize as item elements under a dati wrapper. A
    ''' response whose entries use a different element name would deserialize into an empty array or
    ''' Nothing, not into entries.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
    Public Property dati() As datiStoricoPresenteOut()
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUStoricoPresenteIn
    
    ''' <summary>
    ''' The query keys on id_anagrafica together with the session id and procedura. It has no
    ''' id_selezione, unlike the request types further down.
    ''' </summary>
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuiUpdateIn
    
    ''' <summary>
    ''' objAUResuiUpdateIn, objAUResuiLookupIn, objAUResFindIn, objAUResuiElencoStoIn and
    ''' objAUResuicreateIn all carry id_selezione, id_ses and procedura. Only the lookup and find
    ''' requests add flg_all_storici.
    ''' </summary>
    Private id_selezioneField As String
    
    Private id_sesField As String
    
    Private proceduraField As objAUTripletta
    
    ''' <summary>
    ''' id_selezione is a plain string. These classes do not check that it refers to anything, and
    ''' the service decides how an unknown value is handled.
    ''' </summary>
    Public Property id_selezione() As String
        Get
            Return Me.id_selezioneField
        End Get
        Set
            Me.id_selezioneField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuiLookupIn
    
    ''' <summary>
    ''' This request-level flg_all_storici applies to the whole call. objIdAnagrafica instead
    ''' carries the same flag once per entry.
    ''' </summary>
    Private flg_all_storiciField As String
    
    Private id_selezioneField As String
    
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
    
    Public Property id_selezione() As String
        Get
            Return Me.id_selezioneField
        End Get
        Set
            Me.id_selezioneField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class datiResuiLookupOut
    
    ''' <summary>
    ''' A lookup response can return several AnagraficaWS records for one selection. Each record
    ''' carries its own addresses and history.
    ''' </summary>
    Private anagraficheField() As AnagraficaWS
    
    Private flg_modifica_utilizzataField As String
    
    ''' <summary>
    ''' Entries are read from item children of an anagrafiche element. An empty result may arrive
    ''' either as an empty array or as Nothing, depending on whether the wrapper element is present.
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
    
    ''' <summary>
    ''' flg_modifica_utilizzata sits beside the records rather than inside each one, so it applies
    ''' to the response as a whole.
    ''' </summary>
    Public Property flg_modifica_utilizzata() As String
        Get
            Return Me.flg_modifica_utilizzataField
        End Get
        Set
            Me.flg_modifica_utilizzataField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class AnagraficaWS
    
    ''' <summary>
    ''' DatiBaseWS is used both here and in Storico, so the current record and every historical
    ''' entry share the same base-data shape.
    ''' </summary>
    Private dati_baseField As DatiBaseWS
    
    Private indirizziField As IndirizziWS
    
    ''' <summary>
    ''' Each Storico repeats dati_base and indirizzi but has no storici of its own, so history nests
    ''' exactly one level deep under a record.
    ''' </summary>
    Private storiciField() As Storico
    
    Public Property dati_base() As DatiBaseWS
        Get
            Return Me.dati_baseField
        End Get
        Set
            Me.dati_baseField = value
        End Set
    End Property
    
    Public Property indirizzi() As IndirizziWS
        Get
            Return Me.indirizziField
        End Get
        Set
            Me.indirizziField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Historical entries serialize as item elements under storici. As with the other arrays, a
    ''' Nothing array is left out of the XML entirely.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
    Public Property storici() As Storico()
        Get
            Return Me.storiciField
        End Get
        Set
            Me.storiciField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class IndirizziWS
    
    ''' <summary>
    ''' IndirizziWS has five single-address slots, all of type IndirizzoWS, plus the non_tipizzati
    ''' array. Any slot may be Nothing when the service sends no address of that kind.
    ''' </summary>
    Private corrispondenzaField As IndirizzoWS
    
    ''' <summary>
    ''' Addresses that do not fit one of the five named slots go in this array, so one record can
    ''' hold any number of them.
    ''' </summary>
    Private non_tipizzatiField() As IndirizzoWS
    
    Private residenzaField As IndirizzoWS
    
    Private residenza_esteraField As IndirizzoWS
    
    Private sedeattivitaField As IndirizzoWS
    
    Private sedelegaleField As IndirizzoWS
    
    Public Property corrispondenza() As IndirizzoWS
        Get
            Return Me.corrispondenzaField
        End Get
        Set
            Me.corrispondenzaField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The item wrapping applies only to non_tipizzati. The five named slots serialize as single
    ''' nested elements named after their properties.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
    Public Property non_tipizzati() As IndirizzoWS()
        Get
            Return Me.non_tipizzatiField
        End Get
        Set
            Me.non_tipizzatiField = value
        End Set
    End Property
    
    ''' <summary>
    ''' residenza and residenza_estera are independent slots. Nothing here stops both from being
    ''' filled or both from being empty, so consumers choose which one takes precedence.
    ''' </summary>
    Public Property residenza() As IndirizzoWS
        Get
            Return Me.residenzaField
        End Get
        Set
            Me.residenzaField = value
        End Set
    End Property
    
    Public Property residenza_estera() As IndirizzoWS
        Get
            Return Me.residenza_esteraField
        End Get
        Set
            Me.residenza_esteraField = value
        End Set
    End Property
    
    Public Property sedeattivita() As IndirizzoWS
        Get
            Return Me.sedeattivitaField
        End Get
        Set
            Me.sedeattivitaField = value
        End Set
    End Property
    
    Public Property sedelegale() As IndirizzoWS
        Get
            Return Me.sedelegaleField
        End Get
        Set
            Me.sedelegaleField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class IndirizzoWS
    
    ''' <summary>
    ''' Every member of IndirizzoWS is a string except nazione. Postal codes, coordinates, phone
    ''' numbers and identifiers all travel as text, with no numeric conversion or length limit
    ''' applied here.
    ''' </summary>
    Private anagrafica_id_bp004Field As String
    
    Private capField As String
    
    ''' <summary>
    ''' cap and cap_estero are kept side by side. Which one is filled for a given address is not
    ''' enforced by this class.
    ''' </summary>
    Private cap_esteroField As String
    
    Private codice_catastale_comuneField As String
    
    Private comuneField As String
    
    Private edificioField As String
    
    Private emailField As String
    
    Private email_pecField As String
    
    Private frazioneField As String
    
    Private idField As String
    
    Private indirizzoField As String
    
    Private indirizzo2Field As String
    
    Private indirizzo_estesoField As String
    
    ''' <summary>
    ''' latitudine and longitudine are stored as text. When converting them, pass
    ''' CultureInfo.InvariantCulture if the values use a dot separator, because under a culture that
    ''' uses comma decimals, Double.Parse reads 45.5 as 455.
    ''' </summary>
    Private latitudineField As String
    
    Private longitudineField As String
    
    ''' <summary>
    ''' The address carries a nested Nazione object and also the separate nazione_id_bp018 string.
    ''' Nothing keeps the two consistent, so each may be filled independently or not at all.
    ''' </summary>
    Private nazioneField As Nazione
    
    Private nazione_id_bp018Field As String
    
    Private noteField As String
    
    Private ntelField As String
    
    Private ntel_faxField As String
    
    Private ntel_smsField As String
    
    Private numero_civicoField As String
    
    Private precisioneField As String
    
    Private pressoField As String
    
    Private pvField As String
    
    Private rifindirizzoField As String
    
    ''' <summary>
    ''' The ris fields sit next to precisione. Like the rest, they are opaque strings with no rule
    ''' here linking them to the address parts.
    ''' </summary>
    Private risregioneField As String
    
    Private risstatoField As String
    
    Private riswarningField As String
    
    Private riszipField As String
    
    Private statofederato_conteaField As String
    
    ''' <summary>
    ''' tipologia is a free string on each address. It is not checked against the IndirizziWS slot
    ''' the address was placed in.
    ''' </summary>
    Private tipologiaField As String
    
    Private viaField As String
    
    Private wwwField As String
    
    ''' <summary>
    ''' Each accessor in IndirizzoWS is marked DebuggerStepThrough at class level, so stepping
    ''' through code that sets these properties in the debugger skips over the accessors.
    ''' </summary>
    Public Property anagrafica_id_bp004() As String
        Get
            Return Me.anagrafica_id_bp004Field
        End Get
        Set
            Me.anagrafica_id_bp004Field = value
        End Set
    End Property
    
    Public Property cap() As String
        Get
            Return Me.capField
        End Get
        Set
            Me.capField = value
        End Set
    End Property
    
    Public Property cap_estero() As String
        Get
            Return Me.cap_esteroField
        End Get
        Set
            Me.cap_esteroField = value
        End Set
    End Property
    
    Public Property codice_catastale_comune() As String
        Get
            Return Me.codice_catastale_comuneField
        End Get
        Set
            Me.codice_catastale_comuneField = value
        End Set
    End Property
    
    Public Property comune() As String
        Get
            Return Me.comuneField
        End Get
        Set
            Me.comuneField = value
        End Set
    End Property
    
    Public Property edificio() As String
        Get
            Return Me.edificioField
        End Get
        Set
            Me.edificioField = value
        End Set
    End Property
    
    Public Property email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
        End Set
    End Property
    
    Public Property email_pec() As String
        Get
            Return Me.email_pecField
        End Get
        Set
            Me.email_pecField = value
        End Set
    End Property
    
    Public Property frazione() As String
        Get
            Return Me.frazioneField
        End Get
        Set
            Me.frazioneField = value
        End Set
    End Property
    
    ''' <summary>
    ''' id is the address's own identifier, distinct from anagrafica_id_bp004. Both are strings with
    ''' no uniqueness check across the addresses in one IndirizziWS.
    ''' </summary>
    Public Property id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    Public Property indirizzo() As String
        Get
            Return Me.indirizzoField
        End Get
        Set
            Me.indirizzoField = value
        End Set
    End Property
    
    Public Property indirizzo2() As String
        Get
            Return Me.indirizzo2Field
        End Get
        Set
            Me.indirizzo2Field = value
        End Set
    End Property
    
    Public Property indirizzo_esteso() As String
        Get
            Return Me.indirizzo_estesoField
        End Get
        Set
            Me.indirizzo_estesoField = value
        End Set
    End Property
    
    Public Property latitudine() As String
        Get
            Return Me.latitudineField
        End Get
        Set
            Me.latitudineField = value
        End Set
    End Property
    
    Public Property longitudine() As String
        Get
            Return Me.longitudineField
        End Get
        Set
            Me.longitudineField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The property nazione has type Nazione, which itself has a nazione string property. The
    ''' resulting XML path is therefore a nazione element nested inside a nazione element.
    ''' </summary>
    Public Property nazione() As Nazione
        Get
            Return Me.nazioneField
        End Get
        Set
            Me.nazioneField = value
        End Set
    End Property
    
    Public Property nazione_id_bp018() As String
        Get
            Return Me.nazione_id_bp018Field
        End Get
        Set
            Me.nazione_id_bp018Field = value
        End Set
    End Property
    
    Public Property note() As String
        Get
            Return Me.noteField
        End Get
        Set
            Me.noteField = value
        End Set
    End Property
    
    Public Property ntel() As String
        Get
            Return Me.ntelField
        End Get
        Set
            Me.ntelField = value
        End Set
    End Property
    
    Public Property ntel_fax() As String
        Get
            Return Me.ntel_faxField
        End Get
        Set
            Me.ntel_faxField = value
        End Set
    End Property
    
    Public Property ntel_sms() As String
        Get
            Return Me.ntel_smsField
        End Get
        Set
            Me.ntel_smsField = value
        End Set
    End Property
    
    Public Property numero_civico() As String
        Get
            Return Me.numero_civicoField
        End Get
        Set
            Me.numero_civicoField = value
        End Set
    End Property
    
    Public Property precisione() As String
        Get
            Return Me.precisioneField
        End Get
        Set
            Me.precisioneField = value
        End Set
    End Property
    
    Public Property presso() As String
        Get
            Return Me.pressoField
        End Get
        Set
            Me.pressoField = value
        End Set
    End Property
    
    Public Property pv() As String
        Get
            Return Me.pvField
        End Get
        Set
            Me.pvField = value
        End Set
    End Property
    
    Public Property rifindirizzo() As String
        Get
            Return Me.rifindirizzoField
        End Get
        Set
            Me.rifindirizzoField = value
        End Set
    End Property
    
    Public Property risregione() As String
        Get
            Return Me.risregioneField
        End Get
        Set
            Me.risregioneField = value
        End Set
    End Property
    
    Public Property risstato() As String
        Get
            Return Me.risstatoField
        End Get
        Set
            Me.risstatoField = value
        End Set
    End Property
    
    Public Property riswarning() As String
        Get
            Return Me.riswarningField
        End Get
        Set
            Me.riswarningField = value
        End Set
    End Property
    
    Public Property riszip() As String
        Get
            Return Me.riszipField
        End Get
        Set
            Me.riszipField = value
        End Set
    End Property
    
    Public Property statofederato_contea() As String
        Get
            Return Me.statofederato_conteaField
        End Get
        Set
            Me.statofederato_conteaField = value
        End Set
    End Property
    
    Public Property tipologia() As String
        Get
            Return Me.tipologiaField
        End Get
        Set
            Me.tipologiaField = value
        End Set
    End Property
    
    Public Property via() As String
        Get
            Return Me.viaField
        End Get
        Set
            Me.viaField = value
        End Set
    End Property
    
    Public Property www() As String
        Get
            Return Me.wwwField
        End Get
        Set
            Me.wwwField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class Nazione
    
    ''' <summary>
    ''' ISO and other country codes are kept as strings. A code with leading zeros keeps them,
    ''' whereas storing it in an Integer would drop them.
    ''' </summary>
    Private cod_iso_2_cifreField As String
    
    Private cod_iso_3_cifreField As String
    
    Private cod_iso_numericoField As String
    
    Private cod_uicField As String
    
    Private nazioneField As String
    
    Public Property cod_iso_2_cifre() As String
        Get
            Return Me.cod_iso_2_cifreField
        End Get
        Set
            Me.cod_iso_2_cifreField = value
        End Set
    End Property
    
    Public Property cod_iso_3_cifre() As String
        Get
            Return Me.cod_iso_3_cifreField
        End Get
        Set
            Me.cod_iso_3_cifreField = value
        End Set
    End Property
    
    Public Property cod_iso_numerico() As String
        Get
            Return Me.cod_iso_numericoField
        End Get
        Set
            Me.cod_iso_numericoField = value
        End Set
    End Property
    
    Public Property cod_uic() As String
        Get
            Return Me.cod_uicField
        End Get
        Set
            Me.cod_uicField = value
        End Set
    End Property
    
    Public Property nazione() As String
        Get
            Return Me.nazioneField
        End Get
        Set
            Me.nazioneField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class Storico
    
    ''' <summary>
    ''' Storico has the same dati_base and indirizzi members as AnagraficaWS, plus an
    ''' identificativo, so code that reads a record can usually be reused for its history.
    ''' </summary>
    Private dati_baseField As DatiBaseWS
    
    ''' <summary>
    ''' identificativo is the one member that separates a historical entry from the current record.
    ''' It may be Nothing if the service omits it.
    ''' </summary>
    Private identificativoField As Identificativo
    
    Private indirizziField As IndirizziWS
    
    Public Property dati_base() As DatiBaseWS
        Get
            Return Me.dati_baseField
        End Get
        Set
            Me.dati_baseField = value
        End Set
    End Property
    
    Public Property identificativo() As Identificativo
        Get
            Return Me.identificativoField
        End Get
        Set
            Me.identificativoField = value
        End Set
    End Property
    
    Public Property indirizzi() As IndirizziWS
        Get
            Return Me.indirizziField
        End Get
        Set
            Me.indirizziField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class Identificativo
    
    ''' <summary>
    ''' data is not parsed into a date. The format is whatever the service sends, so converting it
    ''' needs an explicit format agreed with the service.
    ''' </summary>
    Private dataField As String
    
    Private id_anagraficaField As String
    
    Private motivazioneField As String
    
    Public Property data() As String
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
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
    
    Public Property motivazione() As String
        Get
            Return Me.motivazioneField
        End Get
        Set
            Me.motivazioneField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuiLookupOut
    
    Private codiceField As String
    
    ''' <summary>
    ''' This is a single datiResuiLookupOut, whose anagrafiche array holds the actual records. The
    ''' records therefore sit two levels below this object.
    ''' </summary>
    Private datiField As datiResuiLookupOut
    
    Private descrizioneField As String
    
    Public Property codice() As String
        Get
            Return Me.codiceField
        End Get
        Set
            Me.codiceField = value
        End Set
    End Property
    
    Public Property dati() As datiResuiLookupOut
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResFindIn
    
    ''' <summary>
    ''' objAUResFindIn has the same members as objAUResuiLookupIn but is a separate type.
    ''' XmlSerializer does not treat one as the other, so a value of one type cannot be passed where
    ''' the other is expected.
    ''' </summary>
    Private flg_all_storiciField As String
    
    Private id_selezioneField As String
    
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
    
    Public Property id_selezione() As String
        Get
            Return Me.id_selezioneField
        End Get
        Set
            Me.id_selezioneField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuiElencoStoIn
    
    ''' <summary>
    ''' objAUResuiElencoStoIn has the same members as objAUResuiUpdateIn and objAUResuicreateIn, but
    ''' each is its own XML type, so all three must be kept separate even though their contents
    ''' match.
    ''' </summary>
    Private id_selezioneField As String
    
    Private id_sesField As String
    
    Private proceduraField As objAUTripletta
    
    Public Property id_selezione() As String
        Get
            Return Me.id_selezioneField
        End Get
        Set
            Me.id_selezioneField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class datiResUpdateOut
    
    ''' <summary>
    ''' The update response returns one AnagraficaWS rather than an array, so history for that
    ''' record comes through its storici member.
    ''' </summary>
    Private anagraficaField As AnagraficaWS
    
    ''' <summary>
    ''' flg_dati_aggiuntivi travels beside the record. Like the other flags, it is not interpreted
    ''' by these classes.
    ''' </summary>
    Private flg_dati_aggiuntiviField As String
    
    Public Property anagrafica() As AnagraficaWS
        Get
            Return Me.anagraficaField
        End Get
        Set
            Me.anagraficaField = value
        End Set
    End Property
    
    Public Property flg_dati_aggiuntivi() As String
        Get
            Return Me.flg_dati_aggiuntiviField
        End Get
        Set
            Me.flg_dati_aggiuntiviField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuiUpdateOut
    
    Private codiceField As String
    
    ''' <summary>
    ''' dati here is datiResUpdateOut, not the lookup payload. This happens even though the request
    ''' shapes for update and lookup are close.
    ''' </summary>
    Private datiField As datiResUpdateOut
    
    Private descrizioneField As String
    
    Public Property codice() As String
        Get
            Return Me.codiceField
        End Get
        Set
            Me.codiceField = value
        End Set
    End Property
    
    Public Property dati() As datiResUpdateOut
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUResuicreateIn
    
    ''' <summary>
    ''' The create request carries only a selection id, the session and procedura. Whatever data is
    ''' to be created is not part of this object.
    ''' </summary>
    Private id_selezioneField As String
    
    Private id_sesField As String
    
    Private proceduraField As objAUTripletta
    
    Public Property id_selezione() As String
        Get
            Return Me.id_selezioneField
        End Get
        Set
            Me.id_selezioneField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objIdAnagrafica
    
    ''' <summary>
    ''' objIdAnagrafica pairs an id with its own flg_all_storici. This lets one objAUMGetIn ask for
    ''' full history for some entries and not for others.
    ''' </summary>
    Private flg_all_storiciField As String
    
    Private id_anagraficaField As String
    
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
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAUMGetIn
    
    ''' <summary>
    ''' The batch request lists its targets as objIdAnagrafica entries. Duplicates or empty ids are
    ''' not filtered here and pass to the service unchanged.
    ''' </summary>
    Private anagraficheField() As objIdAnagrafica
    
    Private id_sesField As String
    
    Private proceduraField As objAUTripletta
    
    ''' <summary>
    ''' Entries serialize as item elements under anagrafiche, matching the array convention used by
    ''' the other types.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
    Public Property anagrafiche() As objIdAnagrafica()
        Get
            Return Me.anagraficheField
        End Get
        Set
            Me.anagraficheField = value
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAULogoutIn
    
    ''' <summary>
    ''' Logout carries only the session id and procedura. An id_ses of Nothing is left out of the
    ''' XML, not sent as empty.
    ''' </summary>
    Private id_sesField As String
    
    Private proceduraField As objAUTripletta
    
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class datiLoginOut
    
    ''' <summary>
    ''' id_ses in datiLoginOut is the only session value any response here returns, and it has the
    ''' same name and type as the id_ses field in the other requests.
    ''' </summary>
    Private id_sesField As String
    
    Public Property id_ses() As String
        Get
            Return Me.id_sesField
        End Get
        Set
            Me.id_sesField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAULoginOut
    
    Private codiceField As String
    
    ''' <summary>
    ''' dati is Nothing whenever the login response has no dati element. Code that reads dati.id_ses
    ''' after login must check for that first.
    ''' </summary>
    Private datiField As datiLoginOut
    
    Private descrizioneField As String
    
    Public Property codice() As String
        Get
            Return Me.codiceField
        End Get
        Set
            Me.codiceField = value
        End Set
    End Property
    
    Public Property dati() As datiLoginOut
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
Partial Public Class objAULoginIn
    
    ''' <summary>
    ''' The login request has procedura, server_url and utente but no id_ses, since the session
    ''' value only comes back in objAULoginOut.
    ''' </summary>
    Private proceduraField As objAUTripletta
    
    Private server_urlField As String
    
    ''' <summary>
    ''' utente is sent as plain text inside the request. This class adds no encoding, hashing or
    ''' validation of it.
    ''' </summary>
    Private utenteField As String
    
    Public Property procedura() As objAUTripletta
        Get
            Return Me.proceduraField
        End Get
        Set
            Me.proceduraField = value
        End Set
    End Property
    
    Public Property server_url() As String
        Get
            Return Me.server_urlField
        End Get
        Set
            Me.server_urlField = value
        End Set
    End Property
    
    Public Property utente() As String
        Get
            Return Me.utenteField
        End Get
        Set
            Me.utenteField = value
        End Set
    End Property
End Class

End Namespace
