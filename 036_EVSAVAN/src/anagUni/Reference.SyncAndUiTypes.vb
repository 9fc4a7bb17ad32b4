' Carries the request and response data that XmlSerializer maps to and from the XML of a web
' service. Each class only stores values behind public read/write properties, with no checks or
' logic of its own. Every request class with an In suffix holds an objAUTripletta in procedura,
' and most also hold a session id; the batch and sync requests add an anagrafiche array written as
' repeated item elements. Batch records nest AnagraficaWSNS, which joins a DatiBaseWS (itself
' holding a Nazione_nascita) to an IndirizziWS. Every class ending in Out has a codice and
' descrizione pair. Every scalar, dates and flags included, is a string, so parsing and checks
' fall to callers.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace anagUni

    ''' <summary>
    ''' Request holding a batch of AnagraficaWSNS records in anagrafiche, with a string flag, id_ses
    ''' and procedura alongside. Like every class here, it relies on the implicit public
    ''' parameterless constructor, because XmlSerializer creates instances through it when reading
    ''' XML. Adding only a parameterized constructor would stop deserialization. Serializable also
    ''' allows field-based runtime serialization, and DebuggerStepThrough makes the debugger step
    ''' over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUCreateBatchIn
        Inherits Object

        ''' <summary>
        ''' Backing array for anagrafiche. The getter hands out this same reference, so changing its
        ''' elements after assignment changes what gets serialized. Nothing limits its length. By
        ''' default XmlSerializer writes no wrapper element when it is Nothing, and an empty wrapper
        ''' for a zero-length array.
        ''' </summary>
        Private anagraficheField() As AnagraficaWSNS

        ''' <summary>
        ''' Kept as a string rather than a Boolean, so no value is checked or converted here;
        ''' whatever text the caller sets is sent as the element content.
        ''' </summary>
        Private flg_priorita_dati_dbField As String

        ''' <summary>
        ''' Session identifier held as free text with no format rule. The property name id_ses
        ''' recurs in most request classes, and it matters because XmlSerializer takes the element
        ''' name from the property name.
        ''' </summary>
        Private id_sesField As String

        ''' <summary>
        ''' Holds a reference to an objAUTripletta. Assigning the same instance to several requests
        ''' shares it, so a later edit to its fields shows up in each of them.
        ''' </summary>
        Private proceduraField As objAUTripletta

        ''' <summary>
        ''' Each array element is written as an element named item inside the anagrafiche wrapper,
        ''' instead of under its type name AnagraficaWSNS. Removing this attribute would change the
        ''' element names the other side has to parse.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property anagrafiche() As AnagraficaWSNS()
            Get
                Return Me.anagraficheField
            End Get
            Set
                ' Stores the caller's array reference as is, so the caller and this request share
                ' one array from then on.
                Me.anagraficheField = value
            End Set
        End Property

        Public Property flg_priorita_dati_db() As String
            Get
                Return Me.flg_priorita_dati_dbField
            End Get
            Set
                Me.flg_priorita_dati_dbField = value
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
    ''' One record of a batch, joining a DatiBaseWS with an IndirizziWS. Either may be left Nothing,
    ''' since the class enforces neither.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class AnagraficaWSNS
        Inherits Object

        ''' <summary>
        ''' The property name dati_base becomes the XML element name, so it must stay spelled this
        ''' way to match what the other side expects.
        ''' </summary>
        Private dati_baseField As DatiBaseWS

        ''' <summary>
        ''' Kept as a reference and never copied here, so the instance the caller assigns is the one
        ''' serialized.
        ''' </summary>
        Private indirizziField As IndirizziWS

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
    End Class

    ''' <summary>
    ''' Flat record in which every member is a string except nazione_nascita, which nests a
    ''' Nazione_nascita object. The properties are declared in alphabetical order, and each maps to
    ''' an element of the same name. Because dates, timestamps, flags and ids are all strings, the
    ''' class accepts any text, and callers must format values the way the receiving side expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class DatiBaseWS
        Inherits Object

        ''' <summary>
        ''' Field and property names follow the element names on the wire. Renaming any of them,
        ''' even to fix spelling, changes the XML and breaks the exchange.
        ''' </summary>
        Private aliasField As String

        Private cellulareField As String

        Private cellularesmsField As String

        Private cod_catastale_comune_nascitaField As String

        Private codicefiscaleField As String

        Private codicefiscale_esField As String

        Private cognomeragsocField As String

        Private cognomeragsoc2Field As String

        Private cognomeragsoc_corrispondenzaField As String

        Private comune_nascitaField As String

        ''' <summary>
        ''' Kept as text: no date type or parsing is involved, so an empty string, Nothing or any
        ''' format passes through unchanged.
        ''' </summary>
        Private data_nascitaField As String

        ''' <summary>
        ''' dataora_ins and dataora_mod are also strings; ordering or comparing them as dates needs
        ''' parsing outside this class.
        ''' </summary>
        Private dataora_insField As String

        Private dataora_modField As String

        Private denominazioneField As String

        Private denominazione_estesaField As String

        Private descrizntel1Field As String

        Private descrizntel2Field As String

        Private emailField As String

        Private email_pecField As String

        ''' <summary>
        ''' flg_agg_autom and flg_persona_fisica are text rather than Booleans, so this class
        ''' accepts any value for them and interprets none.
        ''' </summary>
        Private flg_agg_automField As String

        Private flg_persona_fisicaField As String

        Private generatore_id_bp034Field As String

        ''' <summary>
        ''' id and the members with id in their names are strings. Numeric-looking keys therefore
        ''' keep leading zeros, and nothing here range-checks them.
        ''' </summary>
        Private idField As String

        Private master_id_bp004Field As String

        Private natura_giuridicaField As String

        Private natura_giuridica_id_bp023Field As String

        Private nazionalitaField As String

        ''' <summary>
        ''' The only non-string member of the record. It is written as its own child element holding
        ''' five code strings. It is independent of nazione_nascita_id_bp018, and nothing keeps the
        ''' two in step.
        ''' </summary>
        Private nazione_nascitaField As Nazione_nascita

        Private nazione_nascita_id_bp018Field As String

        Private nfax1Field As String

        Private nfax2Field As String

        Private nomeField As String

        Private ntel1Field As String

        Private ntel2Field As String

        Private ntel_internoField As String

        Private ntelabitazioneField As String

        Private ntelufficioField As String

        Private num_skypeField As String

        Private num_voipField As String

        Private partitaivaField As String

        Private partitaiva_esField As String

        Private path_fotoField As String

        Private path_logoField As String

        ''' <summary>
        ''' procedura_ins_id_bp070 and procedura_mod_id_bp070 sit beside utente_ins_* and
        ''' utente_mod_* as separate _ins and _mod values; the class fills none of them itself.
        ''' </summary>
        Private procedura_ins_id_bp070Field As String

        Private procedura_mod_id_bp070Field As String

        Private provincia_nascitaField As String

        Private secondo_nomeField As String

        Private sessoField As String

        Private stato_civileField As String

        Private stato_civile_id_bp052Field As String

        Private utente_ins_id_bp001Field As String

        Private utente_ins_procField As String

        Private utente_mod_id_bp001Field As String

        Private utente_mod_procField As String

        Private vocativoField As String

        Private wwwField As String

        ''' <summary>
        ''' Alias is a Visual Basic keyword, so the brackets are needed to use it as a property
        ''' name. The brackets are not part of the member name, and the element is still written as
        ''' alias.
        ''' </summary>
        Public Property [alias]() As String
            Get
                Return Me.aliasField
            End Get
            Set
                Me.aliasField = value
            End Set
        End Property

        Public Property cellulare() As String
            Get
                Return Me.cellulareField
            End Get
            Set
                Me.cellulareField = value
            End Set
        End Property

        Public Property cellularesms() As String
            Get
                Return Me.cellularesmsField
            End Get
            Set
                Me.cellularesmsField = value
            End Set
        End Property

        Public Property cod_catastale_comune_nascita() As String
            Get
                Return Me.cod_catastale_comune_nascitaField
            End Get
            Set
                Me.cod_catastale_comune_nascitaField = value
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

        Public Property cognomeragsoc2() As String
            Get
                Return Me.cognomeragsoc2Field
            End Get
            Set
                Me.cognomeragsoc2Field = value
            End Set
        End Property

        Public Property cognomeragsoc_corrispondenza() As String
            Get
                Return Me.cognomeragsoc_corrispondenzaField
            End Get
            Set
                Me.cognomeragsoc_corrispondenzaField = value
            End Set
        End Property

        Public Property comune_nascita() As String
            Get
                Return Me.comune_nascitaField
            End Get
            Set
                Me.comune_nascitaField = value
            End Set
        End Property

        ''' <summary>
        ''' Getter and setter pass the string through untouched; for example, "1/2/2000" and
        ''' "2000-02-01" are both stored exactly as given.
        ''' </summary>
        Public Property data_nascita() As String
            Get
                Return Me.data_nascitaField
            End Get
            Set
                Me.data_nascitaField = value
            End Set
        End Property

        Public Property dataora_ins() As String
            Get
                Return Me.dataora_insField
            End Get
            Set
                Me.dataora_insField = value
            End Set
        End Property

        Public Property dataora_mod() As String
            Get
                Return Me.dataora_modField
            End Get
            Set
                Me.dataora_modField = value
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

        Public Property denominazione_estesa() As String
            Get
                Return Me.denominazione_estesaField
            End Get
            Set
                Me.denominazione_estesaField = value
            End Set
        End Property

        Public Property descrizntel1() As String
            Get
                Return Me.descrizntel1Field
            End Get
            Set
                Me.descrizntel1Field = value
            End Set
        End Property

        Public Property descrizntel2() As String
            Get
                Return Me.descrizntel2Field
            End Get
            Set
                Me.descrizntel2Field = value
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

        Public Property flg_agg_autom() As String
            Get
                Return Me.flg_agg_automField
            End Get
            Set
                Me.flg_agg_automField = value
            End Set
        End Property

        Public Property flg_persona_fisica() As String
            Get
                Return Me.flg_persona_fisicaField
            End Get
            Set
                Me.flg_persona_fisicaField = value
            End Set
        End Property

        Public Property generatore_id_bp034() As String
            Get
                Return Me.generatore_id_bp034Field
            End Get
            Set
                Me.generatore_id_bp034Field = value
            End Set
        End Property

        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        Public Property master_id_bp004() As String
            Get
                Return Me.master_id_bp004Field
            End Get
            Set
                Me.master_id_bp004Field = value
            End Set
        End Property

        Public Property natura_giuridica() As String
            Get
                Return Me.natura_giuridicaField
            End Get
            Set
                Me.natura_giuridicaField = value
            End Set
        End Property

        Public Property natura_giuridica_id_bp023() As String
            Get
                Return Me.natura_giuridica_id_bp023Field
            End Get
            Set
                Me.natura_giuridica_id_bp023Field = value
            End Set
        End Property

        Public Property nazionalita() As String
            Get
                Return Me.nazionalitaField
            End Get
            Set
                Me.nazionalitaField = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored instance itself, so edits made through the returned object change
        ''' this record without calling the setter.
        ''' </summary>
        Public Property nazione_nascita() As Nazione_nascita
            Get
                Return Me.nazione_nascitaField
            End Get
            Set
                Me.nazione_nascitaField = value
            End Set
        End Property

        Public Property nazione_nascita_id_bp018() As String
            Get
                Return Me.nazione_nascita_id_bp018Field
            End Get
            Set
                Me.nazione_nascita_id_bp018Field = value
            End Set
        End Property

        Public Property nfax1() As String
            Get
                Return Me.nfax1Field
            End Get
            Set
                Me.nfax1Field = value
            End Set
        End Property

        Public Property nfax2() As String
            Get
                Return Me.nfax2Field
            End Get
            Set
                Me.nfax2Field = value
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

        Public Property ntel1() As String
            Get
                Return Me.ntel1Field
            End Get
            Set
                Me.ntel1Field = value
            End Set
        End Property

        Public Property ntel2() As String
            Get
                Return Me.ntel2Field
            End Get
            Set
                Me.ntel2Field = value
            End Set
        End Property

        Public Property ntel_interno() As String
            Get
                Return Me.ntel_internoField
            End Get
            Set
                Me.ntel_internoField = value
            End Set
        End Property

        Public Property ntelabitazione() As String
            Get
                Return Me.ntelabitazioneField
            End Get
            Set
                Me.ntelabitazioneField = value
            End Set
        End Property

        Public Property ntelufficio() As String
            Get
                Return Me.ntelufficioField
            End Get
            Set
                Me.ntelufficioField = value
            End Set
        End Property

        Public Property num_skype() As String
            Get
                Return Me.num_skypeField
            End Get
            Set
                Me.num_skypeField = value
            End Set
        End Property

        Public Property num_voip() As String
            Get
                Return Me.num_voipField
            End Get
            Set
                Me.num_voipField = value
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

        Public Property path_foto() As String
            Get
                Return Me.path_fotoField
            End Get
            Set
                Me.path_fotoField = value
            End Set
        End Property

        Public Property path_logo() As String
            Get
                Return Me.path_logoField
            End Get
            Set
                Me.path_logoField = value
            End Set
        End Property

        Public Property procedura_ins_id_bp070() As String
            Get
                Return Me.procedura_ins_id_bp070Field
            End Get
            Set
                Me.procedura_ins_id_bp070Field = value
            End Set
        End Property

        Public Property procedura_mod_id_bp070() As String
            Get
                Return Me.procedura_mod_id_bp070Field
            End Get
            Set
                Me.procedura_mod_id_bp070Field = value
            End Set
        End Property

        Public Property provincia_nascita() As String
            Get
                Return Me.provincia_nascitaField
            End Get
            Set
                Me.provincia_nascitaField = value
            End Set
        End Property

        Public Property secondo_nome() As String
            Get
                Return Me.secondo_nomeField
            End Get
            Set
                Me.secondo_nomeField = value
            End Set
        End Property

        Public Property sesso() As String
            Get
                Return Me.sessoField
            End Get
            Set
                Me.sessoField = value
            End Set
        End Property

        Public Property stato_civile() As String
            Get
                Return Me.stato_civileField
            End Get
            Set
                Me.stato_civileField = value
            End Set
        End Property

        Public Property stato_civile_id_bp052() As String
            Get
                Return Me.stato_civile_id_bp052Field
            End Get
            Set
                Me.stato_civile_id_bp052Field = value
            End Set
        End Property

        Public Property utente_ins_id_bp001() As String
            Get
                Return Me.utente_ins_id_bp001Field
            End Get
            Set
                Me.utente_ins_id_bp001Field = value
            End Set
        End Property

        Public Property utente_ins_proc() As String
            Get
                Return Me.utente_ins_procField
            End Get
            Set
                Me.utente_ins_procField = value
            End Set
        End Property

        Public Property utente_mod_id_bp001() As String
            Get
                Return Me.utente_mod_id_bp001Field
            End Get
            Set
                Me.utente_mod_id_bp001Field = value
            End Set
        End Property

        Public Property utente_mod_proc() As String
            Get
                Return Me.utente_mod_procField
            End Get
            Set
                Me.utente_mod_procField = value
            End Set
        End Property

        Public Property vocativo() As String
            Get
                Return Me.vocativoField
            End Get
            Set
                Me.vocativoField = value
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

    ''' <summary>
    ''' Object reached from DatiBaseWS through nazione_nascita. It holds five string codes written
    ''' as child elements. No lookup or consistency check between them happens here, so a caller can
    ''' set any subset.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class Nazione_nascita
        Inherits Object

        ''' <summary>
        ''' The code members are strings, so a numeric code with leading zeros keeps its exact
        ''' digits when sent.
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

    ''' <summary>
    ''' Pairs an id_anagrafica with a data_ora string. It is the element type of
    ''' objAUUpdsyncStoIn.anagrafiche, so each instance becomes one item element there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objUSyncSto
        Inherits Object

        ''' <summary>
        ''' Text with no format enforced here; whatever the caller stores is sent unchanged.
        ''' </summary>
        Private data_oraField As String

        Private id_anagraficaField As String

        Public Property data_ora() As String
            Get
                Return Me.data_oraField
            End Get
            Set
                Me.data_oraField = value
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

    ''' <summary>
    ''' Request holding an objUSyncSto array with id_ses and procedura. It has the same shape as
    ''' objAUUpdsyncIn, except that its items lack the riferimento member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUUpdsyncStoIn
        Inherits Object

        Private anagraficheField() As objUSyncSto

        Private id_sesField As String

        Private proceduraField As objAUTripletta

        ''' <summary>
        ''' Same item naming as in objAUCreateBatchIn: each objUSyncSto becomes an item element
        ''' under anagrafiche, so both requests use an anagrafiche wrapper even though their item
        ''' types differ.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property anagrafiche() As objUSyncSto()
            Get
                Return Me.anagraficheField
            End Get
            Set
                ' Stores the reference only; the elements are not copied, so the caller keeps
                ' sharing them with this request.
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

    ''' <summary>
    ''' Three strings, ambiente, dbname and sigla_procedura, which every request class here carries
    ''' in its procedura property. Because the requests hold only a reference, one instance can be
    ''' built once and assigned to several of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUTripletta
        Inherits Object

        ''' <summary>
        ''' The class requires none of the three; each may be left Nothing or empty, and no default
        ''' is filled in.
        ''' </summary>
        Private ambienteField As String

        Private dbnameField As String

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
    ''' Holds chiave, descrizione and tipo_anag, all plain strings, and is nested in
    ''' objUSyncAnagrafica.riferimento. No relation between the three is enforced.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objRifAnagrafica
        Inherits Object

        Private chiaveField As String

        Private descrizioneField As String

        Private tipo_anagField As String

        Public Property chiave() As String
            Get
                Return Me.chiaveField
            End Get
            Set
                Me.chiaveField = value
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

        Public Property tipo_anag() As String
            Get
                Return Me.tipo_anagField
            End Get
            Set
                Me.tipo_anagField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Item type for objAUUpdsyncIn. It extends the objUSyncSto shape with an objRifAnagrafica in
    ''' riferimento, which the class does not require and which is written as a nested element only
    ''' when set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objUSyncAnagrafica
        Inherits Object

        Private data_oraField As String

        Private id_anagraficaField As String

        ''' <summary>
        ''' Left Nothing unless assigned; code reading chiave or tipo_anag through it has to handle
        ''' that case.
        ''' </summary>
        Private riferimentoField As objRifAnagrafica

        Public Property data_ora() As String
            Get
                Return Me.data_oraField
            End Get
            Set
                Me.data_oraField = value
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

        Public Property riferimento() As objRifAnagrafica
            Get
                Return Me.riferimentoField
            End Get
            Set
                Me.riferimentoField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Request holding an objUSyncAnagrafica array plus id_ses and procedura. Its items carry
    ''' id_anagrafica, as do the datiUpdsyncOut entries of objAUUpdsyncOut, which lets results be
    ''' matched to items by that value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUUpdsyncIn
        Inherits Object

        Private anagraficheField() As objUSyncAnagrafica

        Private id_sesField As String

        Private proceduraField As objAUTripletta

        ''' <summary>
        ''' Items are written as item elements under anagrafiche, as in the other array-carrying
        ''' requests.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property anagrafiche() As objUSyncAnagrafica()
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

    ''' <summary>
    ''' Request holding procedura and one string flag. It is the only In class here without a
    ''' session id member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUUnsubscribeIn
        Inherits Object

        ''' <summary>
        ''' Passed through as text with no mapping to a Boolean; any value, including Nothing, is
        ''' stored as given.
        ''' </summary>
        Private flg_rimuovi_associazione_anagField As String

        Private proceduraField As objAUTripletta

        Public Property flg_rimuovi_associazione_anag() As String
            Get
                Return Me.flg_rimuovi_associazione_anagField
            End Get
            Set
                Me.flg_rimuovi_associazione_anagField = value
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
    ''' Answer holding just a codice and a descrizione string. Unlike objAUuiUpdateOut and
    ''' objAUuiLookupOut, it has no dati payload.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUunSyncOut
        Inherits Object

        Private codiceField As String

        Private descrizioneField As String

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
    ''' Request naming a single record by id_anagrafica, plus procedura. Its session member is
    ''' id_sessione, not id_ses as in the other requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUunSyncIn
        Inherits Object

        Private id_anagraficaField As String

        ''' <summary>
        ''' XmlSerializer uses the property name as the element name, so this element is
        ''' id_sessione; renaming it to id_ses would change the XML sent.
        ''' </summary>
        Private id_sessioneField As String

        Private proceduraField As objAUTripletta

        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property

        Public Property id_sessione() As String
            Get
                Return Me.id_sessioneField
            End Get
            Set
                Me.id_sessioneField = value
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
    ''' Request naming one record by id_anagrafica, with a codice_layout and two string flags, plus
    ''' id_ses and procedura. All members are optional as far as this class is concerned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiUpdateIn
        Inherits Object

        ''' <summary>
        ''' codice_layout also appears in objAUuiLookupIn and objAUuiCreateIn, each time as free
        ''' text with no list of allowed values here.
        ''' </summary>
        Private codice_layoutField As String

        Private flg_check_associataField As String

        Private flg_dati_aggiuntiviField As String

        Private id_anagraficaField As String

        Private id_sesField As String

        Private proceduraField As objAUTripletta

        Public Property codice_layout() As String
            Get
                Return Me.codice_layoutField
            End Get
            Set
                Me.codice_layoutField = value
            End Set
        End Property

        Public Property flg_check_associata() As String
            Get
                Return Me.flg_check_associataField
            End Get
            Set
                Me.flg_check_associataField = value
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
    ''' The In class with the most members, eleven: five flg_ strings, selezione, str_filtro and
    ''' tipi_au, alongside codice_layout, id_ses and procedura.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiLookupIn
        Inherits Object

        Private codice_layoutField As String

        Private flg_az_proField As String

        Private flg_cli_forField As String

        Private flg_dipeField As String

        Private flg_modificaField As String

        Private flg_privatoField As String

        Private id_sesField As String

        Private proceduraField As objAUTripletta

        ''' <summary>
        ''' selezione, str_filtro and tipi_au are single strings. If several values must fit in one
        ''' of them, the caller decides how they are joined, since no list type is used.
        ''' </summary>
        Private selezioneField As String

        Private str_filtroField As String

        Private tipi_auField As String

        Public Property codice_layout() As String
            Get
                Return Me.codice_layoutField
            End Get
            Set
                Me.codice_layoutField = value
            End Set
        End Property

        Public Property flg_az_pro() As String
            Get
                Return Me.flg_az_proField
            End Get
            Set
                Me.flg_az_proField = value
            End Set
        End Property

        Public Property flg_cli_for() As String
            Get
                Return Me.flg_cli_forField
            End Get
            Set
                Me.flg_cli_forField = value
            End Set
        End Property

        Public Property flg_dipe() As String
            Get
                Return Me.flg_dipeField
            End Get
            Set
                Me.flg_dipeField = value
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

        Public Property flg_privato() As String
            Get
                Return Me.flg_privatoField
            End Get
            Set
                Me.flg_privatoField = value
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

        Public Property selezione() As String
            Get
                Return Me.selezioneField
            End Get
            Set
                Me.selezioneField = value
            End Set
        End Property

        Public Property str_filtro() As String
            Get
                Return Me.str_filtroField
            End Get
            Set
                Me.str_filtroField = value
            End Set
        End Property

        Public Property tipi_au() As String
            Get
                Return Me.tipi_auField
            End Get
            Set
                Me.tipi_auField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Request for one record id, with id_ses and procedura. It has the same three-member shape as
    ''' objAUunSyncIn, except that the session element here is id_ses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiElencoStoriciIn
        Inherits Object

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
    ''' Answer holding codice, descrizione and a nested datiUiRes. objAUuiLookupOut has the
    ''' identical member list, but the two are separate XML types, so an instance of one cannot be
    ''' assigned to a variable of the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiUpdateOut
        Inherits Object

        Private codiceField As String

        ''' <summary>
        ''' dati stays Nothing when the incoming XML has no such element; code reading id_selezione
        ''' or url_servizio through it must check for that first.
        ''' </summary>
        Private datiField As datiUiRes

        Private descrizioneField As String

        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property

        Public Property dati() As datiUiRes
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
    ''' Two strings, id_selezione and url_servizio. url_servizio is plain text, so nothing here
    ''' checks that it is well formed before a caller uses it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiUiRes
        Inherits Object

        Private id_selezioneField As String

        Private url_servizioField As String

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
    ''' Request holding codice_layout, two string flags, id_ses, procedura, and five strings named
    ''' like DatiBaseWS members: codicefiscale, cognomeragsoc, denominazione, partitaiva and
    ''' partitaiva_es. Because the names match, the element names match too.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiCreateIn
        Inherits Object

        Private codice_layoutField As String

        Private codicefiscaleField As String

        Private cognomeragsocField As String

        Private denominazioneField As String

        Private flg_dati_aggiuntiviField As String

        ''' <summary>
        ''' A string flag held only by this class; it is stored as given, with no Boolean
        ''' conversion.
        ''' </summary>
        Private flg_nazione_nascita_italiaField As String

        Private id_sesField As String

        Private partitaivaField As String

        Private partitaiva_esField As String

        Private proceduraField As objAUTripletta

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

        Public Property flg_dati_aggiuntivi() As String
            Get
                Return Me.flg_dati_aggiuntiviField
            End Get
            Set
                Me.flg_dati_aggiuntiviField = value
            End Set
        End Property

        Public Property flg_nazione_nascita_italia() As String
            Get
                Return Me.flg_nazione_nascita_italiaField
            End Get
            Set
                Me.flg_nazione_nascita_italiaField = value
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
    End Class

    ''' <summary>
    ''' Same member list as objAUuiUpdateOut: codice, descrizione and a datiUiRes in dati, which is
    ''' Nothing when the answer has no such element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiLookupOut
        Inherits Object

        Private codiceField As String

        Private datiField As datiUiRes

        Private descrizioneField As String

        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
            End Set
        End Property

        Public Property dati() As datiUiRes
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
    ''' Holds only id_ses and procedura, with no record id or flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUuiConfigIn
        Inherits Object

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

    ''' <summary>
    ''' One entry of objAUUpdsyncOut.dati. It carries a codice and descrizione tied to an
    ''' id_anagrafica, so one answer can report a different code for each record it lists.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class datiUpdsyncOut
        Inherits Object

        Private codiceField As String

        Private descrizioneField As String

        Private id_anagraficaField As String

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

        Public Property id_anagrafica() As String
            Get
                Return Me.id_anagraficaField
            End Get
            Set
                Me.id_anagraficaField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Answer holding a top-level codice and descrizione plus a dati array of datiUpdsyncOut. The
    ''' top-level pair and the per-item pairs are separate values, so reading only the top-level
    ''' pair ignores what each item reports.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.solradex.com/webservices/au/types")>  _
    Public Class objAUUpdsyncOut
        Inherits Object

        Private codiceField As String

        Private datiField() As datiUpdsyncOut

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
        ''' Items arrive as item elements under dati. When the element is missing the array stays
        ''' Nothing, and when it is empty the array has zero length, so callers looping over it
        ''' should check for Nothing first.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("item")>  _
        Public Property dati() As datiUpdsyncOut()
            Get
                Return Me.datiField
            End Get
            Set
                ' Keeps the caller's array reference, so later changes by the caller to its
                ' elements still show through this property.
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

End Namespace
