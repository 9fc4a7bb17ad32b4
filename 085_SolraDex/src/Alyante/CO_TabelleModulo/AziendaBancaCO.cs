/*
 * Holds one row of the EF08_BANCHE table as an entity whose identity is the pair DittaCg18 and
 * ProgR, with a nested AziendaBancaCOKey that mirrors that pair. Each column sits in a private
 * field behind a property. Its setter compares the new value with object.Equals and, only on a
 * real change, raises OnPropertyChanging, stores the value, then raises OnPropertyChanged. While a
 * Parent AziendaCO is attached, DittaCg18 is read from the parent's "Ditta" value. In this class's
 * code, BancaCg12 and CabcontoCg13 are written only by the AgenziaCO setter, which copies them
 * from the agency. Equality and hashing use the two key values, and the nested key reads and
 * writes through to its owning entity when it has one.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;
using System.Runtime;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared;


namespace SolraDex.Alyante.CO_TabelleModulo
{
    ///<summary>
    ///Sedi Bancarie
    ///</summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(AziendaBancaCO_Validations))]
    public class AziendaBancaCO: BaseEntity, IEntityWithTypedKey<AziendaBancaCO.AziendaBancaCOKey>
    {
        #region Constructor
        /// <summary>
        /// Runs once for the type, before first use. It registers AziendaBancaCO_Validations as an
        /// extra metadata source, so property descriptors obtained through TypeDescriptor for this
        /// class also carry the attributes declared there. This pairs with the MetadataType
        /// attribute on the class.
        /// </summary>
        static AziendaBancaCO()
		{
			#region Constructor AziendaBancaCO
            // AddProviderTransparent attaches the provider to the AziendaBancaCO type as a whole
            // rather than to one instance. Because a static constructor runs at most once per
            // type, the registration is never repeated.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AziendaBancaCO), typeof(AziendaBancaCO_Validations)), typeof(AziendaBancaCO));

            #endregion
        }

        /// <summary>
        /// Inizializza una nuova istanza di AziendaBancaCO
        /// </summary>
        public AziendaBancaCO()
        {
        }
        #endregion

        #region Database informations
        /// <summary>
        /// Maps each property to its table column: the constant's name is the property name and its
        /// value is the column. For example, CodAzienda maps to "EF08_CODAZIENDA", just as
        /// Informations.CodAzienda holds "CodAzienda". When renaming a property or a column, keep
        /// the two classes aligned.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// TableName is the only entry here that names the table rather than a column. Every
            /// other constant is an EF08_ column backing one property below.
            /// </summary>
            public const string TableName = "EF08_BANCHE";
            public const string BancaCg12 = "EF08_BANCA_CG12";
            public const string Bbananticipi = "EF08_BBANANTICIPI";
            public const string Bbanconto = "EF08_BBANCONTO";
            public const string Bbaneffpresef = "EF08_BBANEFFPRESEF";
            public const string Bbanordpbonif = "EF08_BBANORDPBONIF";
            public const string Bicbanca = "EF08_BICBANCA";
            public const string CabbonifCg13 = "EF08_CABBONIF_CG13";
            public const string CabcontoCg13 = "EF08_CABCONTO_CG13";
            public const string CabmavCg13 = "EF08_CABMAV_CG13";
            public const string CabribaCg13 = "EF08_CABRIBA_CG13";
            public const string CabridCg13 = "EF08_CABRID_CG13";
            public const string Ccanticipi = "EF08_CCANTICIPI";
            public const string Ccconto = "EF08_CCCONTO";
            public const string Cceffpresef = "EF08_CCEFFPRESEF";
            public const string Ccordpbonif = "EF08_CCORDPBONIF";
            public const string CodAzienda = "EF08_CODAZIENDA";
            public const string Codicecuc = "EF08_CODICECUC";
            public const string CodRappopor = "EF08_CODRAPPOPOR";
            public const string CodSia = "EF08_CODSIA";
            public const string ConanticipiCg24 = "EF08_CONANTICIPI_CG24";
            public const string ConccbancaCg24 = "EF08_CONCCBANCA_CG24";
            public const string ConspcommCg24 = "EF08_CONSPCOMM_CG24";
            public const string Creditidentifier = "EF08_CREDITIDENTIFIER";
            public const string Descr = "EF08_DESCR";
            /// <summary>
            /// This column backs DittaCg18, the first of the two values compared in Equals and
            /// hashed in GetHashCode.
            /// </summary>
            public const string DittaCg18 = "EF08_DITTA_CG18";
            public const string FlgPref = "EF08_FLGPREF";
            public const string FlgRibacamb = "EF08_FLGRIBACAMB";
            public const string FlgRibacess = "EF08_FLGRIBACESS";
            public const string FlgRibaricba = "EF08_FLGRIBARICBA";
            public const string FlgRibatratac = "EF08_FLGRIBATRATAC";
            public const string FlgRibatratte = "EF08_FLGRIBATRATTE";
            public const string FlgRidsddraggr = "EF08_FLGRIDSDDRAGGR";
            public const string Ggvalcambalt = "EF08_GGVALCAMBALT";
            public const string Ggvalcambfil = "EF08_GGVALCAMBFIL";
            public const string Ggvalmavincalt = "EF08_GGVALMAVINCALT";
            public const string Ggvalmavincfil = "EF08_GGVALMAVINCFIL";
            public const string Ggvalmavincpos = "EF08_GGVALMAVINCPOS";
            public const string Ggvalmavsbf = "EF08_GGVALMAVSBF";
            public const string Ggvalribaalt = "EF08_GGVALRIBAALT";
            public const string Ggvalribafil = "EF08_GGVALRIBAFIL";
            public const string Ggvalridalt = "EF08_GGVALRIDALT";
            public const string Ggvalridfil = "EF08_GGVALRIDFIL";
            public const string Ggvalscfattalt = "EF08_GGVALSCFATTALT";
            public const string Ggvalscfattfil = "EF08_GGVALSCFATTFIL";
            public const string Ggvaltratalt = "EF08_GGVALTRATALT";
            public const string Ggvaltratfil = "EF08_GGVALTRATFIL";
            public const string GruanticipiCg24 = "EF08_GRUANTICIPI_CG24";
            public const string GruccbancaCg24 = "EF08_GRUCCBANCA_CG24";
            public const string GruspcommCg24 = "EF08_GRUSPCOMM_CG24";
            public const string Ibananticipi = "EF08_IBANANTICIPI";
            public const string Ibanconto = "EF08_IBANCONTO";
            public const string Ibaneffpresef = "EF08_IBANEFFPRESEF";
            public const string Ibanordpbonif = "EF08_IBANORDPBONIF";
            public const string Idbancaestera = "EF08_IDBANCAESTERA";
            public const string IdmediaCg99 = "EF08_IDMEDIA_CG99";
            public const string Impcastel = "EF08_IMPCASTEL";
            public const string Impfido = "EF08_IMPFIDO";
            public const string IndCompind = "EF08_INDCOMPIND";
            public const string IndContpmtinf = "EF08_INDCONTPMTINF";
            public const string IndPresmav = "EF08_INDPRESMAV";
            public const string IndPresriba = "EF08_INDPRESRIBA";
            public const string IndPresrid = "EF08_INDPRESRID";
            public const string IndTipolib = "EF08_INDTIPOLIB";
            public const string Locbancaestera = "EF08_LOCBANCAESTERA";
            public const string Maxgginsoluti = "EF08_MAXGGINSOLUTI";
            /// <summary>
            /// This column backs ProgR, the second key value. Together with EF08_DITTA_CG18 it
            /// identifies a row for equality purposes.
            /// </summary>
            public const string ProgR = "EF08_PROGR";
            public const string Scfindbasecalc = "EF08_SCFINDBASECALC";
            public const string Scfnsdocrif = "EF08_SCFNSDOCRIF";
            public const string Scfpercpres = "EF08_SCFPERCPRES";
            public const string Scfperctasso = "EF08_SCFPERCTASSO";
            public const string Scfvsdocrif = "EF08_SCFVSDOCRIF";
            public const string Spcommbonalt = "EF08_SPCOMMBONALT";
            public const string Spcommbonfil = "EF08_SPCOMMBONFIL";
            public const string Spcommordpalt = "EF08_SPCOMMORDPALT";
            public const string Spcommordpfil = "EF08_SPCOMMORDPFIL";
            public const string Spinccambalt = "EF08_SPINCCAMBALT";
            public const string Spinccambfil = "EF08_SPINCCAMBFIL";
            public const string Spinccoralt = "EF08_SPINCCORALT";
            public const string Spinccorfil = "EF08_SPINCCORFIL";
            public const string Spincesitopag = "EF08_SPINCESITOPAG";
            public const string Spincmavincalt = "EF08_SPINCMAVINCALT";
            public const string Spincmavincfil = "EF08_SPINCMAVINCFIL";
            public const string Spincmavincpos = "EF08_SPINCMAVINCPOS";
            public const string Spincmavsbf = "EF08_SPINCMAVSBF";
            public const string Spincribaalt = "EF08_SPINCRIBAALT";
            public const string Spincribafil = "EF08_SPINCRIBAFIL";
            public const string Spincridalt = "EF08_SPINCRIDALT";
            public const string Spincridfil = "EF08_SPINCRIDFIL";
            public const string Spinctraalt = "EF08_SPINCTRAALT";
            public const string Spinctrafil = "EF08_SPINCTRAFIL";
            public const string Sppresdistinta = "EF08_SPPRESDISTINTA";
            public const string Spritcamb = "EF08_SPRITCAMB";
            public const string Spritcambcl = "EF08_SPRITCAMBCL";
            public const string Spritmavincas = "EF08_SPRITMAVINCAS";
            public const string Spritmavincascl = "EF08_SPRITMAVINCASCL";
            public const string Spritmavsbf = "EF08_SPRITMAVSBF";
            public const string Spritmavsbfcl = "EF08_SPRITMAVSBFCL";
            public const string Spritriba = "EF08_SPRITRIBA";
            public const string Spritribacl = "EF08_SPRITRIBACL";
            public const string Spritrid = "EF08_SPRITRID";
            public const string Spritridcl = "EF08_SPRITRIDCL";
            public const string Sprittratte = "EF08_SPRITTRATTE";
            public const string Sprittrattecl = "EF08_SPRITTRATTECL";
            public const string Tipobanca = "EF08_TIPOBANCA";
        }
        #endregion
        #region Informations
        /// <summary>
        /// Property-name strings. EntityName and EntitySetName name the entity and its set, and the
        /// others repeat the names that the setters pass to OnPropertyChanging and
        /// OnPropertyChanged. The setters use string literals rather than these constants, so
        /// renaming a property means changing both places.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "AziendaBancaCO";
            /// <summary>
            /// The set name is the entity name with a "Set" suffix appended.
            /// </summary>
            public const string EntitySetName = "AziendaBancaCOSet";
            public const string BancaCg12 = "BancaCg12";
            public const string Bbananticipi = "Bbananticipi";
            public const string Bbanconto = "Bbanconto";
            public const string Bbaneffpresef = "Bbaneffpresef";
            public const string Bbanordpbonif = "Bbanordpbonif";
            public const string Bicbanca = "Bicbanca";
            public const string CabbonifCg13 = "CabbonifCg13";
            public const string CabcontoCg13 = "CabcontoCg13";
            public const string CabmavCg13 = "CabmavCg13";
            public const string CabribaCg13 = "CabribaCg13";
            public const string CabridCg13 = "CabridCg13";
            public const string Ccanticipi = "Ccanticipi";
            public const string Ccconto = "Ccconto";
            public const string Cceffpresef = "Cceffpresef";
            public const string Ccordpbonif = "Ccordpbonif";
            public const string CodAzienda = "CodAzienda";
            public const string Codicecuc = "Codicecuc";
            public const string CodRappopor = "CodRappopor";
            public const string CodSia = "CodSia";
            public const string ConanticipiCg24 = "ConanticipiCg24";
            public const string ConccbancaCg24 = "ConccbancaCg24";
            public const string ConspcommCg24 = "ConspcommCg24";
            public const string Creditidentifier = "Creditidentifier";
            public const string Descr = "Descr";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgPref = "FlgPref";
            public const string FlgRibacamb = "FlgRibacamb";
            public const string FlgRibacess = "FlgRibacess";
            public const string FlgRibaricba = "FlgRibaricba";
            public const string FlgRibatratac = "FlgRibatratac";
            public const string FlgRibatratte = "FlgRibatratte";
            public const string FlgRidsddraggr = "FlgRidsddraggr";
            public const string Ggvalcambalt = "Ggvalcambalt";
            public const string Ggvalcambfil = "Ggvalcambfil";
            public const string Ggvalmavincalt = "Ggvalmavincalt";
            public const string Ggvalmavincfil = "Ggvalmavincfil";
            public const string Ggvalmavincpos = "Ggvalmavincpos";
            public const string Ggvalmavsbf = "Ggvalmavsbf";
            public const string Ggvalribaalt = "Ggvalribaalt";
            public const string Ggvalribafil = "Ggvalribafil";
            public const string Ggvalridalt = "Ggvalridalt";
            public const string Ggvalridfil = "Ggvalridfil";
            public const string Ggvalscfattalt = "Ggvalscfattalt";
            public const string Ggvalscfattfil = "Ggvalscfattfil";
            public const string Ggvaltratalt = "Ggvaltratalt";
            public const string Ggvaltratfil = "Ggvaltratfil";
            public const string GruanticipiCg24 = "GruanticipiCg24";
            public const string GruccbancaCg24 = "GruccbancaCg24";
            public const string GruspcommCg24 = "GruspcommCg24";
            public const string Ibananticipi = "Ibananticipi";
            public const string Ibanconto = "Ibanconto";
            public const string Ibaneffpresef = "Ibaneffpresef";
            public const string Ibanordpbonif = "Ibanordpbonif";
            public const string Idbancaestera = "Idbancaestera";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string Impcastel = "Impcastel";
            public const string Impfido = "Impfido";
            public const string IndCompind = "IndCompind";
            public const string IndContpmtinf = "IndContpmtinf";
            public const string IndPresmav = "IndPresmav";
            public const string IndPresriba = "IndPresriba";
            public const string IndPresrid = "IndPresrid";
            public const string IndTipolib = "IndTipolib";
            public const string Locbancaestera = "Locbancaestera";
            public const string Maxgginsoluti = "Maxgginsoluti";
            public const string ProgR = "ProgR";
            public const string Scfindbasecalc = "Scfindbasecalc";
            public const string Scfnsdocrif = "Scfnsdocrif";
            public const string Scfpercpres = "Scfpercpres";
            public const string Scfperctasso = "Scfperctasso";
            public const string Scfvsdocrif = "Scfvsdocrif";
            public const string Spcommbonalt = "Spcommbonalt";
            public const string Spcommbonfil = "Spcommbonfil";
            public const string Spcommordpalt = "Spcommordpalt";
            public const string Spcommordpfil = "Spcommordpfil";
            public const string Spinccambalt = "Spinccambalt";
            public const string Spinccambfil = "Spinccambfil";
            public const string Spinccoralt = "Spinccoralt";
            public const string Spinccorfil = "Spinccorfil";
            public const string Spincesitopag = "Spincesitopag";
            public const string Spincmavincalt = "Spincmavincalt";
            public const string Spincmavincfil = "Spincmavincfil";
            public const string Spincmavincpos = "Spincmavincpos";
            public const string Spincmavsbf = "Spincmavsbf";
            public const string Spincribaalt = "Spincribaalt";
            public const string Spincribafil = "Spincribafil";
            public const string Spincridalt = "Spincridalt";
            public const string Spincridfil = "Spincridfil";
            public const string Spinctraalt = "Spinctraalt";
            public const string Spinctrafil = "Spinctrafil";
            public const string Sppresdistinta = "Sppresdistinta";
            public const string Spritcamb = "Spritcamb";
            public const string Spritcambcl = "Spritcambcl";
            public const string Spritmavincas = "Spritmavincas";
            public const string Spritmavincascl = "Spritmavincascl";
            public const string Spritmavsbf = "Spritmavsbf";
            public const string Spritmavsbfcl = "Spritmavsbfcl";
            public const string Spritriba = "Spritriba";
            public const string Spritribacl = "Spritribacl";
            public const string Spritrid = "Spritrid";
            public const string Spritridcl = "Spritridcl";
            public const string Sprittratte = "Sprittratte";
            public const string Sprittrattecl = "Sprittrattecl";
            public const string Tipobanca = "Tipobanca";
            /// <summary>
            /// Parent and AgenziaCO are the two navigation properties, so they have no column in
            /// DatabaseInformations. Their effect on stored data is the values they copy into
            /// DittaCg18, BancaCg12 and CabcontoCg13.
            /// </summary>
            public const string Parent = "Parent";
            /// <summary>
            /// This string is the same name that SetExternal_AgenziaCO_FromKey passes to
            /// LoadExternal.
            /// </summary>
            public const string AgenziaCO = "AgenziaCO";}
        #endregion

        #region Private Fields
        /// <summary>
        /// One backing field per mapped column. Nullable types (Decimal?, Byte?) let a column hold
        /// no value. Fields declared as plain Decimal start at 0 until assigned, because Decimal
        /// cannot be null.
        /// </summary>
        private Decimal? _bancaCg12;
        private String _bbananticipi;
        private String _bbanconto;
        private String _bbaneffpresef;
        private String _bbanordpbonif;
        private String _bicbanca;
        private Decimal? _cabbonifCg13;
        private Decimal? _cabcontoCg13;
        private Decimal? _cabmavCg13;
        private Decimal? _cabribaCg13;
        private Decimal? _cabridCg13;
        private String _ccanticipi;
        private String _ccconto;
        private String _cceffpresef;
        private String _ccordpbonif;
        /// <summary>
        /// Plain stored text. Unlike _dittaCg18, it is not refreshed from Parent when a parent is
        /// attached.
        /// </summary>
        private String _codAzienda;
        private String _codicecuc;
        private String _codRappopor;
        private String _codSia;
        private String _conanticipiCg24;
        private String _conccbancaCg24;
        private String _conspcommCg24;
        private String _creditidentifier;
        private String _descr;
        /// <summary>
        /// Read only while no Parent is attached. Once a parent is present, the getter ignores this
        /// field and returns the parent's Ditta, although the setter keeps writing here.
        /// </summary>
        private Decimal _dittaCg18;
        /// <summary>
        /// Non-nullable, so a new entity reports 0 here rather than null until a value is assigned.
        /// </summary>
        private Decimal _flgPref;
        private Decimal? _flgRibacamb;
        private Decimal? _flgRibacess;
        private Decimal? _flgRibaricba;
        private Decimal? _flgRibatratac;
        private Decimal? _flgRibatratte;
        /// <summary>
        /// Byte? fields such as this one carry no WellFormedNumber attribute. Their range comes
        /// from the type alone: null or 0 through 255.
        /// </summary>
        private Byte? _flgRidsddraggr;
        private Decimal? _ggvalcambalt;
        private Decimal? _ggvalcambfil;
        private Decimal? _ggvalmavincalt;
        private Decimal? _ggvalmavincfil;
        private Decimal? _ggvalmavincpos;
        private Decimal? _ggvalmavsbf;
        private Decimal? _ggvalribaalt;
        private Decimal? _ggvalribafil;
        private Decimal? _ggvalridalt;
        private Decimal? _ggvalridfil;
        private Decimal? _ggvalscfattalt;
        private Decimal? _ggvalscfattfil;
        private Decimal? _ggvaltratalt;
        private Decimal? _ggvaltratfil;
        private Decimal? _gruanticipiCg24;
        private Decimal? _gruccbancaCg24;
        private Decimal? _gruspcommCg24;
        private String _ibananticipi;
        private String _ibanconto;
        private String _ibaneffpresef;
        private String _ibanordpbonif;
        private String _idbancaestera;
        private Decimal? _idmediaCg99;
        private Decimal? _impcastel;
        private Decimal? _impfido;
        private Byte? _indCompind;
        private Byte? _indContpmtinf;
        private Decimal? _indPresmav;
        private Decimal? _indPresriba;
        private Decimal? _indPresrid;
        private Decimal? _indTipolib;
        private String _locbancaestera;
        private Decimal? _maxgginsoluti;
        /// <summary>
        /// Starts at 0. Two new entities that share a DittaCg18 therefore compare equal until one
        /// of them is given a different ProgR.
        /// </summary>
        private Decimal _progR;
        private Decimal? _scfindbasecalc;
        private String _scfnsdocrif;
        private Decimal? _scfpercpres;
        private Decimal? _scfperctasso;
        private String _scfvsdocrif;
        private Decimal? _spcommbonalt;
        private Decimal? _spcommbonfil;
        private Decimal? _spcommordpalt;
        private Decimal? _spcommordpfil;
        private Decimal? _spinccambalt;
        private Decimal? _spinccambfil;
        private Decimal? _spinccoralt;
        private Decimal? _spinccorfil;
        private Decimal? _spincesitopag;
        private Decimal? _spincmavincalt;
        private Decimal? _spincmavincfil;
        private Decimal? _spincmavincpos;
        private Decimal? _spincmavsbf;
        private Decimal? _spincribaalt;
        private Decimal? _spincribafil;
        private Decimal? _spincridalt;
        private Decimal? _spincridfil;
        private Decimal? _spinctraalt;
        private Decimal? _spinctrafil;
        private Decimal? _sppresdistinta;
        private Decimal? _spritcamb;
        private Decimal? _spritcambcl;
        private Decimal? _spritmavincas;
        private Decimal? _spritmavincascl;
        private Decimal? _spritmavsbf;
        private Decimal? _spritmavsbfcl;
        private Decimal? _spritriba;
        private Decimal? _spritribacl;
        private Decimal? _spritrid;
        private Decimal? _spritridcl;
        private Decimal? _sprittratte;
        private Decimal? _sprittrattecl;
        private Decimal? _tipobanca;
        /// <summary>
        /// Holds the related agency object. Its identifying values are copied into _bancaCg12 and
        /// _cabcontoCg13 at assignment time and are not read back from the object later.
        /// </summary>
        private SolraDex.Alyante.CO_TabelleModulo.AgenziaCO _agenziaCO;
        
        /// <summary>
        ///Codice Banca
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        internal Decimal? BancaCg12
		{
			
			// Returns the copy taken from the agency when AgenziaCO was last assigned. A later
			// change to that agency's "CodiceBanca" does not show up here until AgenziaCO is
			// assigned again.
			get
			{
				return this._bancaCg12;
			}
			
			// Private. The AgenziaCO setter is the only writer in this class's code, so BancaCg12
			// and CabcontoCg13 are always updated together.
			private set
            {
				// object.Equals boxes both Decimal? values, treats two nulls as equal and compares
				// decimals by value. So assigning 12.00m over 12m is not a change and fires no
				// events, even though the scale differs.
				if(!object.Equals(value, this._bancaCg12))
				{
					// Changing is raised while the field still holds the old value, so a handler
					// can read it. Changed follows only after the new value is stored, and every
					// property setter keeps this order.
					this.OnPropertyChanging("BancaCg12");
	                this._bancaCg12 = value;
					this.OnPropertyChanged("BancaCg12");
				}
            }
        }
        
        /// <summary>
        /// MaxTextLength(23) is only declared by the attribute. The setter itself stores a string
        /// of any length, so the limit applies only where validation reads the attribute.
        /// </summary>
        [DataMember]
        [MaxTextLength(23)]
        public String Bbananticipi
		{
			
			get
			{
				return this._bbananticipi;
			}
			
			set
            {
				// String comparison is ordinal and case-sensitive. Assigning "abc" over "ABC"
				// counts as a change and raises both events, while assigning null over null does
				// not.
				if(!object.Equals(value, this._bbananticipi))
				{
					this.OnPropertyChanging("Bbananticipi");
	                this._bbananticipi = value;
					this.OnPropertyChanged("Bbananticipi");
				}
            }
        }
        
        /// <summary>
        ///Conto BBAN
        /// </summary>
        [DataMember]
        [MaxTextLength(23)]
        public String Bbanconto
		{
			
			get
			{
				return this._bbanconto;
			}
			
			set
            {
				// Publicly settable, like the other text columns. No other property reacts when
				// this value changes.
				if(!object.Equals(value, this._bbanconto))
				{
					this.OnPropertyChanging("Bbanconto");
	                this._bbanconto = value;
					this.OnPropertyChanged("Bbanconto");
				}
            }
        }
        
        /// <summary>
        /// This property, Bbananticipi, Bbanconto and Bbanordpbonif all declare MaxTextLength(23)
        /// and follow the same compare-notify-store pattern.
        /// </summary>
        [DataMember]
        [MaxTextLength(23)]
        public String Bbaneffpresef
		{
			
			get
			{
				return this._bbaneffpresef;
			}
			
			set
            {
				if(!object.Equals(value, this._bbaneffpresef))
				{
					this.OnPropertyChanging("Bbaneffpresef");
	                this._bbaneffpresef = value;
					this.OnPropertyChanged("Bbaneffpresef");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(23)]
        public String Bbanordpbonif
		{
			
			get
			{
				return this._bbanordpbonif;
			}
			
			set
            {
				if(!object.Equals(value, this._bbanordpbonif))
				{
					this.OnPropertyChanging("Bbanordpbonif");
	                this._bbanordpbonif = value;
					this.OnPropertyChanged("Bbanordpbonif");
				}
            }
        }
        
        /// <summary>
        /// Declares MaxTextLength(11). An empty string passes the setter, and replacing null with
        /// "" counts as a change because object.Equals(null, "") is false.
        /// </summary>
        [DataMember]
        [MaxTextLength(11)]
        public String Bicbanca
		{
			
			get
			{
				return this._bicbanca;
			}
			
			set
            {
				if(!object.Equals(value, this._bicbanca))
				{
					this.OnPropertyChanging("Bicbanca");
	                this._bicbanca = value;
					this.OnPropertyChanged("Bicbanca");
				}
            }
        }
        
        /// <summary>
        /// Directly settable by any caller, unlike CabcontoCg13, which shares WellFormedNumber(5,
        /// 0) but is written only through AgenziaCO.
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        public Decimal? CabbonifCg13
		{
			
			get
			{
				return this._cabbonifCg13;
			}
			
			set
            {
				if(!object.Equals(value, this._cabbonifCg13))
				{
					this.OnPropertyChanging("CabbonifCg13");
	                this._cabbonifCg13 = value;
					this.OnPropertyChanged("CabbonifCg13");
				}
            }
        }
        
        /// <summary>
        ///Codice Agenzia C/C
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        internal Decimal? CabcontoCg13
		{
			
			// Holds the agency's "CodiceAgenziaCO" value as copied by the AgenziaCO setter. It is
			// null after AgenziaCO has been set to null.
			get
			{
				return this._cabcontoCg13;
			}
			
			// Private setter. Assigning AgenziaCO is the only path in this class's code that
			// changes this value.
			private set
            {
				if(!object.Equals(value, this._cabcontoCg13))
				{
					this.OnPropertyChanging("CabcontoCg13");
	                this._cabcontoCg13 = value;
					this.OnPropertyChanged("CabcontoCg13");
				}
            }
        }
        
        /// <summary>
        ///CAB Mav
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        public Decimal? CabmavCg13
		{
			
			// Not linked to AgenziaCO: assigning or clearing the agency leaves this value as it
			// was. The same holds for CabribaCg13 and CabridCg13.
			get
			{
				return this._cabmavCg13;
			}
			
			set
            {
				if(!object.Equals(value, this._cabmavCg13))
				{
					this.OnPropertyChanging("CabmavCg13");
	                this._cabmavCg13 = value;
					this.OnPropertyChanged("CabmavCg13");
				}
            }
        }
        
        /// <summary>
        ///CAB Riba
        /// </summary>
        [DataMember]
        [WellFormedNumber(5, 0)]
        public Decimal? CabribaCg13
		{
			
			get
			{
				return this._cabribaCg13;
			}
			
			set
            {
				if(!object.Equals(value, this._cabribaCg13))
				{
					this.OnPropertyChanging("CabribaCg13");
	                this._cabribaCg13 = value;
					this.OnPropertyChanged("CabribaCg13");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(5, 0)]
        public Decimal? CabridCg13
		{
			
			get
			{
				return this._cabridCg13;
			}
			
			set
            {
				if(!object.Equals(value, this._cabridCg13))
				{
					this.OnPropertyChanging("CabridCg13");
	                this._cabridCg13 = value;
					this.OnPropertyChanged("CabridCg13");
				}
            }
        }
        
        /// <summary>
        /// The four Cc text properties (Ccanticipi, Ccconto, Cceffpresef, Ccordpbonif) each declare
        /// MaxTextLength(15).
        /// </summary>
        [DataMember]
        [MaxTextLength(15)]
        public String Ccanticipi
		{
			
			get
			{
				return this._ccanticipi;
			}
			
			set
            {
				if(!object.Equals(value, this._ccanticipi))
				{
					this.OnPropertyChanging("Ccanticipi");
	                this._ccanticipi = value;
					this.OnPropertyChanged("Ccanticipi");
				}
            }
        }
        
        /// <summary>
        ///Conto
        /// </summary>
        [DataMember]
        [MaxTextLength(15)]
        public String Ccconto
		{
			
			get
			{
				return this._ccconto;
			}
			
			set
            {
				if(!object.Equals(value, this._ccconto))
				{
					this.OnPropertyChanging("Ccconto");
	                this._ccconto = value;
					this.OnPropertyChanged("Ccconto");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(15)]
        public String Cceffpresef
		{
			
			get
			{
				return this._cceffpresef;
			}
			
			set
            {
				if(!object.Equals(value, this._cceffpresef))
				{
					this.OnPropertyChanging("Cceffpresef");
	                this._cceffpresef = value;
					this.OnPropertyChanged("Cceffpresef");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(15)]
        public String Ccordpbonif
		{
			
			get
			{
				return this._ccordpbonif;
			}
			
			set
            {
				if(!object.Equals(value, this._ccordpbonif))
				{
					this.OnPropertyChanging("Ccordpbonif");
	                this._ccordpbonif = value;
					this.OnPropertyChanged("Ccordpbonif");
				}
            }
        }
        
        /// <summary>
        ///Codice Azienda
        /// </summary>
        [DataMember]
        [MaxTextLength(5)]
        public String CodAzienda
		{
			
			// Stored as an ordinary column with MaxTextLength(5). It is neither part of the key
			// nor refreshed from Parent, so attaching a parent leaves it unchanged.
			get
			{
				return this._codAzienda;
			}
			
			set
            {
				if(!object.Equals(value, this._codAzienda))
				{
					this.OnPropertyChanging("CodAzienda");
	                this._codAzienda = value;
					this.OnPropertyChanged("CodAzienda");
				}
            }
        }
        
        /// <summary>
        /// Declares MaxTextLength(35), the same as Creditidentifier and Locbancaestera.
        /// </summary>
        [DataMember]
        [MaxTextLength(35)]
        public String Codicecuc
		{
			
			get
			{
				return this._codicecuc;
			}
			
			set
            {
				if(!object.Equals(value, this._codicecuc))
				{
					this.OnPropertyChanging("Codicecuc");
	                this._codicecuc = value;
					this.OnPropertyChanged("Codicecuc");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(12)]
        public String CodRappopor
		{
			
			get
			{
				return this._codRappopor;
			}
			
			set
            {
				if(!object.Equals(value, this._codRappopor))
				{
					this.OnPropertyChanging("CodRappopor");
	                this._codRappopor = value;
					this.OnPropertyChanged("CodRappopor");
				}
            }
        }
        
        /// <summary>
        /// Declares MaxTextLength(5), matching CodAzienda. Nothing else in the class reads it.
        /// </summary>
        [DataMember]
        [MaxTextLength(5)]
        public String CodSia
		{
			
			get
			{
				return this._codSia;
			}
			
			set
            {
				if(!object.Equals(value, this._codSia))
				{
					this.OnPropertyChanging("CodSia");
	                this._codSia = value;
					this.OnPropertyChanged("CodSia");
				}
            }
        }
        
        /// <summary>
        /// Text of up to 10 characters. The properties with the same Cg24 suffix starting with Gru
        /// are numeric, and nothing in this class relates the two groups.
        /// </summary>
        [DataMember]
        [MaxTextLength(10)]
        public String ConanticipiCg24
		{
			
			get
			{
				return this._conanticipiCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._conanticipiCg24))
				{
					this.OnPropertyChanging("ConanticipiCg24");
	                this._conanticipiCg24 = value;
					this.OnPropertyChanged("ConanticipiCg24");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(10)]
        public String ConccbancaCg24
		{
			
			get
			{
				return this._conccbancaCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._conccbancaCg24))
				{
					this.OnPropertyChanging("ConccbancaCg24");
	                this._conccbancaCg24 = value;
					this.OnPropertyChanged("ConccbancaCg24");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(10)]
        public String ConspcommCg24
		{
			
			get
			{
				return this._conspcommCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._conspcommCg24))
				{
					this.OnPropertyChanging("ConspcommCg24");
	                this._conspcommCg24 = value;
					this.OnPropertyChanged("ConspcommCg24");
				}
            }
        }
        
        /// <summary>
        ///codice creditor identifier
        /// </summary>
        [DataMember]
        [MaxTextLength(35)]
        public String Creditidentifier
		{
			
			get
			{
				return this._creditidentifier;
			}
			
			set
            {
				if(!object.Equals(value, this._creditidentifier))
				{
					this.OnPropertyChanging("Creditidentifier");
	                this._creditidentifier = value;
					this.OnPropertyChanged("Creditidentifier");
				}
            }
        }
        
        /// <summary>
        /// At MaxTextLength(60), this is the longest text limit declared in the class.
        /// </summary>
        [DataMember]
        [MaxTextLength(60)]
        public String Descr
		{
			
			get
			{
				return this._descr;
			}
			
			set
            {
				if(!object.Equals(value, this._descr))
				{
					this.OnPropertyChanging("Descr");
	                this._descr = value;
					this.OnPropertyChanged("Descr");
				}
            }
        }
        
        /// <summary>
        /// Mandatory key value. It is internal with a private setter, so code outside the class
        /// changes it through the Parent setter or through the nested key's DittaCg18.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(5, 0)]
        internal Decimal DittaCg18
		{
			// While a parent is attached, each read returns the parent's current "Ditta" value.
			// For example, with parent Ditta 3 and _dittaCg18 holding 7, the getter returns 3.
			get
			{
				if (this.Parent != null)
				{
					// GetPropertyValue returns object, and this cast unboxes it. The parent's
					// "Ditta" must therefore be a boxed Decimal; a null there makes the unboxing
					// throw.
					return (Decimal)this.Parent.GetPropertyValue("Ditta");
				}
				else
				{
					// Without a parent, the value last stored through the setter is returned, 0 if
					// none was stored.
					return this._dittaCg18;
				}
			}
			
			private set
            {
				// Events fire and the key is updated only for a real change on an entity with no
				// parent. With a parent attached the value is stored silently, because the getter
				// keeps returning the parent's Ditta regardless.
				if(!object.Equals(value, this._dittaCg18) && this.Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
	                this._dittaCg18 = value;
					// Keeps CurrentKey in step. If the key's EntityOwner is this entity, its
					// setter calls back here with the same value; since that value now equals
					// _dittaCg18, the call takes the else branch and goes no deeper.
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
				else
                {
					// Also reached for an unchanged value on a parentless entity, which simply
					// rewrites the same number without notification.
					this._dittaCg18 = value;
                }
            }
        }
        
        /// <summary>
        /// Mandatory and non-nullable, so a fresh entity holds 0 here. Only this flag and the two
        /// key values are declared Mandatory.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(1, 0)]
        public Decimal FlgPref
		{
			
			get
			{
				return this._flgPref;
			}
			
			set
            {
				if(!object.Equals(value, this._flgPref))
				{
					this.OnPropertyChanging("FlgPref");
	                this._flgPref = value;
					this.OnPropertyChanged("FlgPref");
				}
            }
        }
        
        /// <summary>
        /// Nullable, unlike FlgPref, so null is a valid state meaning no value. FlgRibacamb,
        /// FlgRibacess, FlgRibaricba, FlgRibatratac and FlgRibatratte share WellFormedNumber(1, 0)
        /// and behave identically.
        /// </summary>
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? FlgRibacamb
		{
			
			get
			{
				return this._flgRibacamb;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRibacamb))
				{
					this.OnPropertyChanging("FlgRibacamb");
	                this._flgRibacamb = value;
					this.OnPropertyChanged("FlgRibacamb");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? FlgRibacess
		{
			
			get
			{
				return this._flgRibacess;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRibacess))
				{
					this.OnPropertyChanging("FlgRibacess");
	                this._flgRibacess = value;
					this.OnPropertyChanged("FlgRibacess");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? FlgRibaricba
		{
			
			get
			{
				return this._flgRibaricba;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRibaricba))
				{
					this.OnPropertyChanging("FlgRibaricba");
	                this._flgRibaricba = value;
					this.OnPropertyChanged("FlgRibaricba");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? FlgRibatratac
		{
			
			get
			{
				return this._flgRibatratac;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRibatratac))
				{
					this.OnPropertyChanging("FlgRibatratac");
	                this._flgRibatratac = value;
					this.OnPropertyChanged("FlgRibatratac");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? FlgRibatratte
		{
			
			get
			{
				return this._flgRibatratte;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRibatratte))
				{
					this.OnPropertyChanging("FlgRibatratte");
	                this._flgRibatratte = value;
					this.OnPropertyChanged("FlgRibatratte");
				}
            }
        }
        
        /// <summary>
        /// Byte? with no WellFormedNumber, so any byte value from 0 to 255, or null, passes the
        /// setter unchanged.
        /// </summary>
        [DataMember]
        public Byte? FlgRidsddraggr
		{
			
			get
			{
				return this._flgRidsddraggr;
			}
			
			set
            {
				if(!object.Equals(value, this._flgRidsddraggr))
				{
					this.OnPropertyChanging("FlgRidsddraggr");
	                this._flgRidsddraggr = value;
					this.OnPropertyChanged("FlgRidsddraggr");
				}
            }
        }
        
        /// <summary>
        /// Fourteen Ggval properties, from here to Ggvaltratfil, each carry WellFormedNumber(2, 0).
        /// None of them depends on another property or on Parent.
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalcambalt
		{
			
			get
			{
				return this._ggvalcambalt;
			}
			
			set
            {
				// As in every setter, a value equal by object.Equals leaves the field untouched
				// and raises nothing. Assigning 5m over 5.0m is therefore silent.
				if(!object.Equals(value, this._ggvalcambalt))
				{
					this.OnPropertyChanging("Ggvalcambalt");
	                this._ggvalcambalt = value;
					this.OnPropertyChanged("Ggvalcambalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalcambfil
		{
			
			get
			{
				return this._ggvalcambfil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalcambfil))
				{
					this.OnPropertyChanging("Ggvalcambfil");
	                this._ggvalcambfil = value;
					this.OnPropertyChanged("Ggvalcambfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalmavincalt
		{
			
			get
			{
				return this._ggvalmavincalt;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalmavincalt))
				{
					this.OnPropertyChanging("Ggvalmavincalt");
	                this._ggvalmavincalt = value;
					this.OnPropertyChanged("Ggvalmavincalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalmavincfil
		{
			
			get
			{
				return this._ggvalmavincfil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalmavincfil))
				{
					this.OnPropertyChanging("Ggvalmavincfil");
	                this._ggvalmavincfil = value;
					this.OnPropertyChanged("Ggvalmavincfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalmavincpos
		{
			
			get
			{
				return this._ggvalmavincpos;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalmavincpos))
				{
					this.OnPropertyChanging("Ggvalmavincpos");
	                this._ggvalmavincpos = value;
					this.OnPropertyChanged("Ggvalmavincpos");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalmavsbf
		{
			
			get
			{
				return this._ggvalmavsbf;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalmavsbf))
				{
					this.OnPropertyChanging("Ggvalmavsbf");
	                this._ggvalmavsbf = value;
					this.OnPropertyChanged("Ggvalmavsbf");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalribaalt
		{
			
			get
			{
				return this._ggvalribaalt;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalribaalt))
				{
					this.OnPropertyChanging("Ggvalribaalt");
	                this._ggvalribaalt = value;
					this.OnPropertyChanged("Ggvalribaalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalribafil
		{
			
			get
			{
				return this._ggvalribafil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalribafil))
				{
					this.OnPropertyChanging("Ggvalribafil");
	                this._ggvalribafil = value;
					this.OnPropertyChanged("Ggvalribafil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalridalt
		{
			
			get
			{
				return this._ggvalridalt;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalridalt))
				{
					this.OnPropertyChanging("Ggvalridalt");
	                this._ggvalridalt = value;
					this.OnPropertyChanged("Ggvalridalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalridfil
		{
			
			get
			{
				return this._ggvalridfil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalridfil))
				{
					this.OnPropertyChanging("Ggvalridfil");
	                this._ggvalridfil = value;
					this.OnPropertyChanged("Ggvalridfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalscfattalt
		{
			
			get
			{
				return this._ggvalscfattalt;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalscfattalt))
				{
					this.OnPropertyChanging("Ggvalscfattalt");
	                this._ggvalscfattalt = value;
					this.OnPropertyChanged("Ggvalscfattalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvalscfattfil
		{
			
			get
			{
				return this._ggvalscfattfil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvalscfattfil))
				{
					this.OnPropertyChanging("Ggvalscfattfil");
	                this._ggvalscfattfil = value;
					this.OnPropertyChanged("Ggvalscfattfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvaltratalt
		{
			
			get
			{
				return this._ggvaltratalt;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvaltratalt))
				{
					this.OnPropertyChanging("Ggvaltratalt");
	                this._ggvaltratalt = value;
					this.OnPropertyChanged("Ggvaltratalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Ggvaltratfil
		{
			
			get
			{
				return this._ggvaltratfil;
			}
			
			set
            {
				if(!object.Equals(value, this._ggvaltratfil))
				{
					this.OnPropertyChanging("Ggvaltratfil");
	                this._ggvaltratfil = value;
					this.OnPropertyChanged("Ggvaltratfil");
				}
            }
        }
        
        /// <summary>
        /// GruanticipiCg24, GruccbancaCg24 and GruspcommCg24 are the three numeric Cg24 columns,
        /// each with WellFormedNumber(2, 0).
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? GruanticipiCg24
		{
			
			get
			{
				return this._gruanticipiCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._gruanticipiCg24))
				{
					this.OnPropertyChanging("GruanticipiCg24");
	                this._gruanticipiCg24 = value;
					this.OnPropertyChanged("GruanticipiCg24");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? GruccbancaCg24
		{
			
			get
			{
				return this._gruccbancaCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._gruccbancaCg24))
				{
					this.OnPropertyChanging("GruccbancaCg24");
	                this._gruccbancaCg24 = value;
					this.OnPropertyChanged("GruccbancaCg24");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? GruspcommCg24
		{
			
			get
			{
				return this._gruspcommCg24;
			}
			
			set
            {
				if(!object.Equals(value, this._gruspcommCg24))
				{
					this.OnPropertyChanging("GruspcommCg24");
	                this._gruspcommCg24 = value;
					this.OnPropertyChanged("GruspcommCg24");
				}
            }
        }
        
        /// <summary>
        /// Ibananticipi, Ibanconto, Ibaneffpresef and Ibanordpbonif each declare MaxTextLength(34).
        /// The setter does no format check of its own.
        /// </summary>
        [DataMember]
        [MaxTextLength(34)]
        public String Ibananticipi
		{
			
			get
			{
				return this._ibananticipi;
			}
			
			set
            {
				if(!object.Equals(value, this._ibananticipi))
				{
					this.OnPropertyChanging("Ibananticipi");
	                this._ibananticipi = value;
					this.OnPropertyChanged("Ibananticipi");
				}
            }
        }
        
        /// <summary>
        ///Conto IBAN
        /// </summary>
        [DataMember]
        [MaxTextLength(34)]
        public String Ibanconto
		{
			
			get
			{
				return this._ibanconto;
			}
			
			set
            {
				if(!object.Equals(value, this._ibanconto))
				{
					this.OnPropertyChanging("Ibanconto");
	                this._ibanconto = value;
					this.OnPropertyChanged("Ibanconto");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(34)]
        public String Ibaneffpresef
		{
			
			get
			{
				return this._ibaneffpresef;
			}
			
			set
            {
				if(!object.Equals(value, this._ibaneffpresef))
				{
					this.OnPropertyChanging("Ibaneffpresef");
	                this._ibaneffpresef = value;
					this.OnPropertyChanged("Ibaneffpresef");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(34)]
        public String Ibanordpbonif
		{
			
			get
			{
				return this._ibanordpbonif;
			}
			
			set
            {
				if(!object.Equals(value, this._ibanordpbonif))
				{
					this.OnPropertyChanging("Ibanordpbonif");
	                this._ibanordpbonif = value;
					this.OnPropertyChanged("Ibanordpbonif");
				}
            }
        }
        
        /// <summary>
        /// Declares MaxTextLength(10), shorter than the 35 declared for Locbancaestera.
        /// </summary>
        [DataMember]
        [MaxTextLength(10)]
        public String Idbancaestera
		{
			
			get
			{
				return this._idbancaestera;
			}
			
			set
            {
				if(!object.Equals(value, this._idbancaestera))
				{
					this.OnPropertyChanging("Idbancaestera");
	                this._idbancaestera = value;
					this.OnPropertyChanged("Idbancaestera");
				}
            }
        }
        
        /// <summary>
        /// WellFormedNumber(12, 0) is the largest first argument paired with 0 in this class.
        /// </summary>
        [DataMember]
        [WellFormedNumber(12, 0)]
        public Decimal? IdmediaCg99
		{
			
			get
			{
				return this._idmediaCg99;
			}
			
			set
            {
				if(!object.Equals(value, this._idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");
	                this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
            }
        }
        
        /// <summary>
        /// Impcastel and Impfido share WellFormedNumber(13, 2) with the Sp properties further down.
        /// </summary>
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Impcastel
		{
			
			get
			{
				return this._impcastel;
			}
			
			set
            {
				if(!object.Equals(value, this._impcastel))
				{
					this.OnPropertyChanging("Impcastel");
	                this._impcastel = value;
					this.OnPropertyChanged("Impcastel");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Impfido
		{
			
			get
			{
				return this._impfido;
			}
			
			set
            {
				if(!object.Equals(value, this._impfido))
				{
					this.OnPropertyChanging("Impfido");
	                this._impfido = value;
					this.OnPropertyChanged("Impfido");
				}
            }
        }
        
        /// <summary>
        /// IndCompind and IndContpmtinf are Byte? without WellFormedNumber, while the IndPres and
        /// IndTipolib properties below are Decimal? with WellFormedNumber(2, 0).
        /// </summary>
        [DataMember]
        public Byte? IndCompind
		{
			
			get
			{
				return this._indCompind;
			}
			
			set
            {
				if(!object.Equals(value, this._indCompind))
				{
					this.OnPropertyChanging("IndCompind");
	                this._indCompind = value;
					this.OnPropertyChanged("IndCompind");
				}
            }
        }
        
        [DataMember]
        public Byte? IndContpmtinf
		{
			
			get
			{
				return this._indContpmtinf;
			}
			
			set
            {
				if(!object.Equals(value, this._indContpmtinf))
				{
					this.OnPropertyChanging("IndContpmtinf");
	                this._indContpmtinf = value;
					this.OnPropertyChanged("IndContpmtinf");
				}
            }
        }
        
        /// <summary>
        /// IndPresmav, IndPresriba, IndPresrid and IndTipolib share the same declaration and setter
        /// pattern. Nothing in this class reads their values.
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? IndPresmav
		{
			
			get
			{
				return this._indPresmav;
			}
			
			set
            {
				if(!object.Equals(value, this._indPresmav))
				{
					this.OnPropertyChanging("IndPresmav");
	                this._indPresmav = value;
					this.OnPropertyChanged("IndPresmav");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? IndPresriba
		{
			
			get
			{
				return this._indPresriba;
			}
			
			set
            {
				if(!object.Equals(value, this._indPresriba))
				{
					this.OnPropertyChanging("IndPresriba");
	                this._indPresriba = value;
					this.OnPropertyChanged("IndPresriba");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? IndPresrid
		{
			
			get
			{
				return this._indPresrid;
			}
			
			set
            {
				if(!object.Equals(value, this._indPresrid))
				{
					this.OnPropertyChanging("IndPresrid");
	                this._indPresrid = value;
					this.OnPropertyChanged("IndPresrid");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? IndTipolib
		{
			
			get
			{
				return this._indTipolib;
			}
			
			set
            {
				if(!object.Equals(value, this._indTipolib))
				{
					this.OnPropertyChanging("IndTipolib");
	                this._indTipolib = value;
					this.OnPropertyChanged("IndTipolib");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(35)]
        public String Locbancaestera
		{
			
			get
			{
				return this._locbancaestera;
			}
			
			set
            {
				if(!object.Equals(value, this._locbancaestera))
				{
					this.OnPropertyChanging("Locbancaestera");
	                this._locbancaestera = value;
					this.OnPropertyChanged("Locbancaestera");
				}
            }
        }
        
        /// <summary>
        /// Declares WellFormedNumber(3, 0), the same first argument as the key property ProgR.
        /// </summary>
        [DataMember]
        [WellFormedNumber(3, 0)]
        public Decimal? Maxgginsoluti
		{
			
			get
			{
				return this._maxgginsoluti;
			}
			
			set
            {
				if(!object.Equals(value, this._maxgginsoluti))
				{
					this.OnPropertyChanging("Maxgginsoluti");
	                this._maxgginsoluti = value;
					this.OnPropertyChanged("Maxgginsoluti");
				}
            }
        }
        
        /// <summary>
        /// Second key value, public and Mandatory. Unlike DittaCg18, its setter does not write
        /// CurrentKey, but a key bound to this entity reads ProgR through its owner, so the two
        /// still agree.
        /// </summary>
        [DataMember]
        [Mandatory]
        [WellFormedNumber(3, 0)]
        public Decimal ProgR
		{
			
			get
			{
				return this._progR;
			}
			
			set
            {
				// A real change here alters what Equals and GetHashCode return. An instance
				// already held in a hashed collection would then sit under its old hash.
				if(!object.Equals(value, this._progR))
				{
					this.OnPropertyChanging("ProgR");
	                this._progR = value;
					this.OnPropertyChanged("ProgR");
				}
            }
        }
        
        /// <summary>
        /// The Scf group mixes numeric and text columns: Scfindbasecalc with WellFormedNumber(2,
        /// 0), Scfpercpres with (5, 2), Scfperctasso with (6, 3), and Scfnsdocrif and Scfvsdocrif
        /// with MaxTextLength(40).
        /// </summary>
        [DataMember]
        [WellFormedNumber(2, 0)]
        public Decimal? Scfindbasecalc
		{
			
			get
			{
				return this._scfindbasecalc;
			}
			
			set
            {
				if(!object.Equals(value, this._scfindbasecalc))
				{
					this.OnPropertyChanging("Scfindbasecalc");
	                this._scfindbasecalc = value;
					this.OnPropertyChanged("Scfindbasecalc");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(40)]
        public String Scfnsdocrif
		{
			
			get
			{
				return this._scfnsdocrif;
			}
			
			set
            {
				if(!object.Equals(value, this._scfnsdocrif))
				{
					this.OnPropertyChanging("Scfnsdocrif");
	                this._scfnsdocrif = value;
					this.OnPropertyChanged("Scfnsdocrif");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(5, 2)]
        public Decimal? Scfpercpres
		{
			
			get
			{
				return this._scfpercpres;
			}
			
			set
            {
				if(!object.Equals(value, this._scfpercpres))
				{
					this.OnPropertyChanging("Scfpercpres");
	                this._scfpercpres = value;
					this.OnPropertyChanged("Scfpercpres");
				}
            }
        }
        
        /// <summary>
        /// Scfperctasso is the only property declaring WellFormedNumber(6, 3). The setter accepts
        /// any decimal, so that declaration is the only bound.
        /// </summary>
        [DataMember]
        [WellFormedNumber(6, 3)]
        public Decimal? Scfperctasso
		{
			
			get
			{
				return this._scfperctasso;
			}
			
			set
            {
				if(!object.Equals(value, this._scfperctasso))
				{
					this.OnPropertyChanging("Scfperctasso");
	                this._scfperctasso = value;
					this.OnPropertyChanged("Scfperctasso");
				}
            }
        }
        
        [DataMember]
        [MaxTextLength(40)]
        public String Scfvsdocrif
		{
			
			get
			{
				return this._scfvsdocrif;
			}
			
			set
            {
				if(!object.Equals(value, this._scfvsdocrif))
				{
					this.OnPropertyChanging("Scfvsdocrif");
	                this._scfvsdocrif = value;
					this.OnPropertyChanged("Scfvsdocrif");
				}
            }
        }
        
        /// <summary>
        /// Every property from Spcommbonalt through Sprittrattecl is a Decimal? with
        /// WellFormedNumber(13, 2). Each stores and notifies independently of the others.
        /// </summary>
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spcommbonalt
		{
			
			get
			{
				return this._spcommbonalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spcommbonalt))
				{
					this.OnPropertyChanging("Spcommbonalt");
	                this._spcommbonalt = value;
					this.OnPropertyChanged("Spcommbonalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spcommbonfil
		{
			
			get
			{
				return this._spcommbonfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spcommbonfil))
				{
					this.OnPropertyChanging("Spcommbonfil");
	                this._spcommbonfil = value;
					this.OnPropertyChanged("Spcommbonfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spcommordpalt
		{
			
			get
			{
				return this._spcommordpalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spcommordpalt))
				{
					this.OnPropertyChanging("Spcommordpalt");
	                this._spcommordpalt = value;
					this.OnPropertyChanged("Spcommordpalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spcommordpfil
		{
			
			get
			{
				return this._spcommordpfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spcommordpfil))
				{
					this.OnPropertyChanging("Spcommordpfil");
	                this._spcommordpfil = value;
					this.OnPropertyChanged("Spcommordpfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinccambalt
		{
			
			get
			{
				return this._spinccambalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spinccambalt))
				{
					this.OnPropertyChanging("Spinccambalt");
	                this._spinccambalt = value;
					this.OnPropertyChanged("Spinccambalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinccambfil
		{
			
			get
			{
				return this._spinccambfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spinccambfil))
				{
					this.OnPropertyChanging("Spinccambfil");
	                this._spinccambfil = value;
					this.OnPropertyChanged("Spinccambfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinccoralt
		{
			
			get
			{
				return this._spinccoralt;
			}
			
			set
            {
				if(!object.Equals(value, this._spinccoralt))
				{
					this.OnPropertyChanging("Spinccoralt");
	                this._spinccoralt = value;
					this.OnPropertyChanged("Spinccoralt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinccorfil
		{
			
			get
			{
				return this._spinccorfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spinccorfil))
				{
					this.OnPropertyChanging("Spinccorfil");
	                this._spinccorfil = value;
					this.OnPropertyChanged("Spinccorfil");
				}
            }
        }
        
        /// <summary>
        /// Spincesitopag is the only Spinc property without a counterpart ending in alt or fil. Its
        /// setter is identical to the rest.
        /// </summary>
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincesitopag
		{
			
			get
			{
				return this._spincesitopag;
			}
			
			set
            {
				if(!object.Equals(value, this._spincesitopag))
				{
					this.OnPropertyChanging("Spincesitopag");
	                this._spincesitopag = value;
					this.OnPropertyChanged("Spincesitopag");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincmavincalt
		{
			
			get
			{
				return this._spincmavincalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spincmavincalt))
				{
					this.OnPropertyChanging("Spincmavincalt");
	                this._spincmavincalt = value;
					this.OnPropertyChanged("Spincmavincalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincmavincfil
		{
			
			get
			{
				return this._spincmavincfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spincmavincfil))
				{
					this.OnPropertyChanging("Spincmavincfil");
	                this._spincmavincfil = value;
					this.OnPropertyChanged("Spincmavincfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincmavincpos
		{
			
			get
			{
				return this._spincmavincpos;
			}
			
			set
            {
				if(!object.Equals(value, this._spincmavincpos))
				{
					this.OnPropertyChanging("Spincmavincpos");
	                this._spincmavincpos = value;
					this.OnPropertyChanged("Spincmavincpos");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincmavsbf
		{
			
			get
			{
				return this._spincmavsbf;
			}
			
			set
            {
				if(!object.Equals(value, this._spincmavsbf))
				{
					this.OnPropertyChanging("Spincmavsbf");
	                this._spincmavsbf = value;
					this.OnPropertyChanged("Spincmavsbf");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincribaalt
		{
			
			get
			{
				return this._spincribaalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spincribaalt))
				{
					this.OnPropertyChanging("Spincribaalt");
	                this._spincribaalt = value;
					this.OnPropertyChanged("Spincribaalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincribafil
		{
			
			get
			{
				return this._spincribafil;
			}
			
			set
            {
				if(!object.Equals(value, this._spincribafil))
				{
					this.OnPropertyChanging("Spincribafil");
	                this._spincribafil = value;
					this.OnPropertyChanged("Spincribafil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincridalt
		{
			
			get
			{
				return this._spincridalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spincridalt))
				{
					this.OnPropertyChanging("Spincridalt");
	                this._spincridalt = value;
					this.OnPropertyChanged("Spincridalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spincridfil
		{
			
			get
			{
				return this._spincridfil;
			}
			
			set
            {
				if(!object.Equals(value, this._spincridfil))
				{
					this.OnPropertyChanging("Spincridfil");
	                this._spincridfil = value;
					this.OnPropertyChanged("Spincridfil");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinctraalt
		{
			
			get
			{
				return this._spinctraalt;
			}
			
			set
            {
				if(!object.Equals(value, this._spinctraalt))
				{
					this.OnPropertyChanging("Spinctraalt");
	                this._spinctraalt = value;
					this.OnPropertyChanged("Spinctraalt");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spinctrafil
		{
			
			get
			{
				return this._spinctrafil;
			}
			
			set
            {
				if(!object.Equals(value, this._spinctrafil))
				{
					this.OnPropertyChanging("Spinctrafil");
	                this._spinctrafil = value;
					this.OnPropertyChanged("Spinctrafil");
				}
            }
        }
        
        /// <summary>
        /// Sppresdistinta follows the same pattern. Null and 0 are distinct values here, since
        /// object.Equals(null, 0m) is false.
        /// </summary>
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Sppresdistinta
		{
			
			get
			{
				return this._sppresdistinta;
			}
			
			set
            {
				if(!object.Equals(value, this._sppresdistinta))
				{
					this.OnPropertyChanging("Sppresdistinta");
	                this._sppresdistinta = value;
					this.OnPropertyChanged("Sppresdistinta");
				}
            }
        }
        
        /// <summary>
        /// The Sprit properties come in pairs, one of each ending in cl, such as Spritcamb and
        /// Spritcambcl. Each is stored separately, and nothing keeps a pair in agreement.
        /// </summary>
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritcamb
		{
			
			get
			{
				return this._spritcamb;
			}
			
			set
            {
				if(!object.Equals(value, this._spritcamb))
				{
					this.OnPropertyChanging("Spritcamb");
	                this._spritcamb = value;
					this.OnPropertyChanged("Spritcamb");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritcambcl
		{
			
			get
			{
				return this._spritcambcl;
			}
			
			set
            {
				if(!object.Equals(value, this._spritcambcl))
				{
					this.OnPropertyChanging("Spritcambcl");
	                this._spritcambcl = value;
					this.OnPropertyChanged("Spritcambcl");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritmavincas
		{
			
			get
			{
				return this._spritmavincas;
			}
			
			set
            {
				if(!object.Equals(value, this._spritmavincas))
				{
					this.OnPropertyChanging("Spritmavincas");
	                this._spritmavincas = value;
					this.OnPropertyChanged("Spritmavincas");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritmavincascl
		{
			
			get
			{
				return this._spritmavincascl;
			}
			
			set
            {
				if(!object.Equals(value, this._spritmavincascl))
				{
					this.OnPropertyChanging("Spritmavincascl");
	                this._spritmavincascl = value;
					this.OnPropertyChanged("Spritmavincascl");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritmavsbf
		{
			
			get
			{
				return this._spritmavsbf;
			}
			
			set
            {
				if(!object.Equals(value, this._spritmavsbf))
				{
					this.OnPropertyChanging("Spritmavsbf");
	                this._spritmavsbf = value;
					this.OnPropertyChanged("Spritmavsbf");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritmavsbfcl
		{
			
			get
			{
				return this._spritmavsbfcl;
			}
			
			set
            {
				if(!object.Equals(value, this._spritmavsbfcl))
				{
					this.OnPropertyChanging("Spritmavsbfcl");
	                this._spritmavsbfcl = value;
					this.OnPropertyChanged("Spritmavsbfcl");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritriba
		{
			
			get
			{
				return this._spritriba;
			}
			
			set
            {
				if(!object.Equals(value, this._spritriba))
				{
					this.OnPropertyChanging("Spritriba");
	                this._spritriba = value;
					this.OnPropertyChanged("Spritriba");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritribacl
		{
			
			get
			{
				return this._spritribacl;
			}
			
			set
            {
				if(!object.Equals(value, this._spritribacl))
				{
					this.OnPropertyChanging("Spritribacl");
	                this._spritribacl = value;
					this.OnPropertyChanged("Spritribacl");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritrid
		{
			
			get
			{
				return this._spritrid;
			}
			
			set
            {
				if(!object.Equals(value, this._spritrid))
				{
					this.OnPropertyChanging("Spritrid");
	                this._spritrid = value;
					this.OnPropertyChanged("Spritrid");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Spritridcl
		{
			
			get
			{
				return this._spritridcl;
			}
			
			set
            {
				if(!object.Equals(value, this._spritridcl))
				{
					this.OnPropertyChanging("Spritridcl");
	                this._spritridcl = value;
					this.OnPropertyChanged("Spritridcl");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Sprittratte
		{
			
			get
			{
				return this._sprittratte;
			}
			
			set
            {
				if(!object.Equals(value, this._sprittratte))
				{
					this.OnPropertyChanging("Sprittratte");
	                this._sprittratte = value;
					this.OnPropertyChanged("Sprittratte");
				}
            }
        }
        
        [DataMember]
        [WellFormedNumber(13, 2)]
        public Decimal? Sprittrattecl
		{
			
			get
			{
				return this._sprittrattecl;
			}
			
			set
            {
				if(!object.Equals(value, this._sprittrattecl))
				{
					this.OnPropertyChanging("Sprittrattecl");
	                this._sprittrattecl = value;
					this.OnPropertyChanged("Sprittrattecl");
				}
            }
        }
        
        /// <summary>
        /// Tipobanca is the last column property, declaring WellFormedNumber(1, 0) on a nullable
        /// Decimal like the FlgRiba flags.
        /// </summary>
        [DataMember]
        [WellFormedNumber(1, 0)]
        public Decimal? Tipobanca
		{
			
			get
			{
				return this._tipobanca;
			}
			
			set
            {
				if(!object.Equals(value, this._tipobanca))
				{
					this.OnPropertyChanging("Tipobanca");
	                this._tipobanca = value;
					this.OnPropertyChanged("Tipobanca");
				}
            }
        }
        
        #endregion

        #region Public Properties
        /// <summary>
        /// Returns a typed instance of AziendaBancaCOKey that represents the primary key of this instance
        /// </summary>
        public AziendaBancaCOKey CurrentKey { get { return (AziendaBancaCOKey)((IEntityWithKey)this).CurrentKey; } }
        
		#region Parent
		
		/// <summary>
        /// Read/write property that holds a strongly typed reference to the Parent entity of this instance
        /// </summary>
		[DataMember]
        public SolraDex.Alyante.CO_TabelleModulo.AziendaCO Parent
        {
            // Uses 'as', so if ParentEntity holds some other entity type this returns null instead
            // of throwing. DittaCg18 then falls back to its own field.
            get
			{
                return ((IEntity)this).ParentEntity as SolraDex.Alyante.CO_TabelleModulo.AziendaCO;
			}
			
			// Internal. Outside the assembly the parent cannot be reassigned through this
			// property.
			internal set
            {
				// Reassigning the same parent does nothing: no events fire and no copy of Ditta is
				// taken.
				if(!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// Copies the parent's Ditta into the field. Because ParentEntity is already
					// set, the DittaCg18 setter takes its silent branch, so no DittaCg18 events
					// fire and the key is not written. After the parent is later cleared, the
					// getter returns this last copied value.
					if (value != null)
						this.DittaCg18 = (Decimal)Parent.GetPropertyValue("Ditta");
					// Raised after ParentEntity and the copied Ditta are both in place, so
					// handlers see the new parent's value through DittaCg18.
					this.OnPropertyChanged("Parent");
				}
            }
        }
        #endregion
        #region AgenziaCO
        
		/// <summary>
		/// Navigation to the related agency. It is serialized as a data member, and its identifying
		/// values are copied into BancaCg12 and CabcontoCg13.
		/// </summary>
		[DataMember]
        [ExternalRelation]
        public SolraDex.Alyante.CO_TabelleModulo.AgenziaCO AgenziaCO
        {
            get
			{
                return this._agenziaCO;
			}
			
			set
            {
				// An unchanged reference, or another object that object.Equals treats as equal,
				// leaves the copied fields alone and raises no events.
				if(!object.Equals(value, this._agenziaCO))
				{
					this.OnPropertyChanging("AgenziaCO");
					this._agenziaCO = value;
					if (value != null)
					{
					    // Both casts unbox values returned by GetPropertyValue, so the agency's
					    // "CodiceBanca" and "CodiceAgenziaCO" must be Decimal. For example, 3069
					    // and 1600 become BancaCg12 3069 and CabcontoCg13 1600, each with its own
					    // Changing/Changed pair if it differs.
					    this.BancaCg12 = (Decimal) this.AgenziaCO.GetPropertyValue("CodiceBanca");
						this.CabcontoCg13 = (Decimal) this.AgenziaCO.GetPropertyValue("CodiceAgenziaCO");
					}
					else
					{
					    // Clearing the agency sets both copies to null, so they no longer hold
					    // values from the removed agency.
					    this.BancaCg12 = null;
						this.CabcontoCg13 = null;
					}

					// Raised last, after both copied fields are updated. A handler for AgenziaCO
					// sees BancaCg12 and CabcontoCg13 already consistent with the new agency.
					this.OnPropertyChanged("AgenziaCO");
				}
            }
        }
 
        /// <summary>
        /// Sets the fields of the key of AgenziaCO from the specified key
        /// </summary>
        public void SetExternal_AgenziaCO_FromKey(AgenziaCO.AgenziaCOKey externalKey)
        {
            // Passes the name "AgenziaCO", which equals Informations.AgenziaCO and the property
            // name, together with the agency key to the inherited LoadExternal. Nothing is
            // assigned directly here.
            this.LoadExternal("AgenziaCO", externalKey);
        }
        
        #endregion
        #endregion

        #region Equality Methods
        public override bool Equals(object obj)
		{
			// The base comparison runs first. obj is cast to AziendaBancaCO only after base.Equals
			// has returned true.
			if (!base.Equals(obj))
                return false;
                
            AziendaBancaCO other = (AziendaBancaCO)obj;
			// Both key values are read through their getters. Two entities under parents with the
			// same Ditta match on DittaCg18 even if their own stored _dittaCg18 fields differ.
			if(!Object.Equals(this.DittaCg18, other.DittaCg18))return false;
			if(!Object.Equals(this.ProgR, other.ProgR))return false;
			// A further check inherited from the base class; a false result ends the comparison
			// before any extender is consulted.
			if(!this.CustomEqualityEvaluationForAddedItems(other))return false;


            // Optional hook: if this instance also implements
            // ICanExtendEntityEquals<AziendaBancaCO>, ExtendEquals decides the final result.
            // Otherwise, matching keys and the earlier checks are enough.
            ICanExtendEntityEquals<AziendaBancaCO> extender = this as ICanExtendEntityEquals<AziendaBancaCO>;
            return extender == null ? true : extender.ExtendEquals(other);
		}
		
		public override int GetHashCode()
		{
			// XOR of the two key hashes, so equal keys always give equal hashes. For example, (1,
			// 2) and (2, 1) hash alike, as do (5, 5) and (7, 7), which both give 0; Equals still
			// tells them apart.
			int propertiesHash = 			DittaCg18.GetHashCode()^			ProgR.GetHashCode();
			// When the extender is present, its hash is folded in with XOR, matching its part in
			// Equals.
			ICanExtendEntityEquals<AziendaBancaCO> extender = this as ICanExtendEntityEquals<AziendaBancaCO>;
            return extender == null ? propertiesHash : propertiesHash ^ extender.ExtendGetHashCode();
		}
		
        public static bool operator ==(AziendaBancaCO obj, AziendaBancaCO other)
        {
        	// Casting to object makes these null checks reference comparisons rather than calls
        	// back into this operator. Two nulls are equal, and a null left side equals only a
        	// null right side.
        	if ((object)obj == null)
				return (object)other == null;
			// With a non-null left side, the overridden Equals decides, including its base check,
			// key comparison and extender.
			return obj.Equals(other);
        }
        public static bool operator !=(AziendaBancaCO obj, AziendaBancaCO other)
        {
        	// Defined as the negation of ==, so the two operators always give opposite answers for
        	// the same pair.
        	return !(obj == other);
        }
		#endregion
		
        #region Key factories
        /// <summary>
        /// Builds a key with the parameterless constructor, which passes no entity. Its properties
        /// then use the key's own fields.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new AziendaBancaCOKey();
        }
        
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Casts the argument, so an IEntity of another type throws InvalidCastException. The
            // resulting key is constructed over that entity through the base constructor.
            return new AziendaBancaCOKey((AziendaBancaCO)currentEntity);
        }
        #endregion
        
        #region AziendaBancaCOKey
        ///<summary>
        ///Sedi Bancarie
        ///</summary>
        [DataContract(IsReference = true)]
		public class AziendaBancaCOKey : BaseKey
		{
            #region Public constructors
            /// <summary>
            /// Leaves both backing fields at 0 and binds to no entity.
            /// </summary>
            public AziendaBancaCOKey()
			{
			}
			
			/// <summary>
			/// Hands the entity to BaseKey. When EntityOwner refers to it, the properties below
			/// read from and write to that entity.
			/// </summary>
			public AziendaBancaCOKey(AziendaBancaCO currentEntity)
				: base(currentEntity)
			{
            }

            #endregion
            #region Key properties

            [DataMember]
            public Decimal DittaCg18 
            {
                get
                {
                    // With an owner, the key reports the entity's DittaCg18, which may itself be
                    // the parent's Ditta. Otherwise it reports its own field.
                    if (this.EntityOwner != null)
                    {
                        return ((AziendaBancaCO) EntityOwner).DittaCg18;
                    }
                    else
                        return this._dittaCg18;
                    
                }
                set
                {
                    // Always stores locally first, then writes to the owner through its private
                    // setter, which is reachable because this class is nested. Example: owner
                    // under a parent with Ditta 5; setting 7 stores 7 in both places, yet reads
                    // still return 5.
                    this._dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((AziendaBancaCO) EntityOwner).DittaCg18 = value;
                    }
                }
            }
            
            [DataMember]
            public Decimal ProgR 
            {
                get
                {
                    // Reads the owner's ProgR when bound, so a change made directly on the entity
                    // is visible here without the key being updated.
                    if (this.EntityOwner != null)
                    {
                        return ((AziendaBancaCO) EntityOwner).ProgR;
                    }
                    else
                        return this._progR;
                    
                }
                set
                {
                    // Stores locally, then assigns the owner's public ProgR setter, which raises
                    // ProgR change events when the value differs.
                    this._progR = value;
                    if (this.EntityOwner != null)
                    {
                        ((AziendaBancaCO) EntityOwner).ProgR = value;
                    }
                }
            }
		    #endregion
	
	        #region Private fields
            /// <summary>
            /// Used for reads only while there is no EntityOwner, but written on every key
            /// assignment either way.
            /// </summary>
            private Decimal _dittaCg18;
            private Decimal _progR;
        	#endregion	   
        }
        #endregion
    }
}
