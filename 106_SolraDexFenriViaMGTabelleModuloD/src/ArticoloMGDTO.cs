/*
 * Holds one ArticoloMG record as a data contract for crossing a serialization boundary: scalar
 * codes, byte flags and indicators, decimals, dates and strings, plus references to related DTOs
 * from this namespace and the CO namespaces, and two child arrays. Every field is private and
 * reached only through a DataMember property whose getter returns the field and whose setter
 * stores the value unchanged. Nothing in the class validates, converts, defaults or cross-checks
 * values, so any rule about which members must agree lives in the code that fills or reads it.
 * Only Guid limits who may write, to code in the same assembly.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// Namespace="" puts the contract and its member elements in the empty XML namespace instead of
    /// one derived from the CLR namespace, so peers must expect unqualified names. Serialization is
    /// opt-in: only members marked DataMember travel, and those are the properties, not the private
    /// fields. On deserialization the data contract serializer does not run a constructor, so a
    /// member whose element is missing keeps its CLR default.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public class ArticoloMGDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
    {
        /// <summary>
        /// Guid.Empty until something inside the assembly assigns it, because the property exposes
        /// only an internal setter.
        /// </summary>
        private System.Guid guid;
        /// <summary>
        /// String fields start as null. Null and the empty string stay distinct on the wire: null
        /// is written as a nil element, "" as an empty element, and each round-trips to what was
        /// sent.
        /// </summary>
        private string codabcacq;
        private string codabcprod;
        private string codabcriman;
        private string codabcvend;
        private string codcheckgiac;
        private string codiceArticoloMG;
        private string codinterno;
        private string codspacq;
        private string codspven;
        /// <summary>
        /// Nullable decimals let "no value" differ from 0. Null is written as a nil element, and a
        /// missing element also leaves null, because no constructor runs.
        /// </summary>
        private System.Nullable<decimal> codtabprov;
        private string currentDescription;
        /// <summary>
        /// Non-nullable, so it is 0 whenever no value was set or received. Since EmitDefaultValue
        /// is left true, that 0 is still written out, and a reader cannot tell an unset value from
        /// a deliberate zero.
        /// </summary>
        private decimal ditta;
        private decimal divprez;
        /// <summary>
        /// Non-nullable DateTime fields default to DateTime.MinValue. That value is serialized like
        /// any other, so an unset date reaches the other side as a real date rather than as an
        /// absent one.
        /// </summary>
        private System.DateTime dtcreaz;
        private System.Nullable<System.DateTime> dtdismisart;
        private System.DateTime dtultagganag;
        private System.Nullable<decimal> fattconv;
        /// <summary>
        /// Byte fields hold 0 through 255 only. A caller converting from int must watch the range:
        /// in an unchecked context (byte)300 yields 44, and in a checked context it throws
        /// OverflowException. The setters here accept whatever byte they are given.
        /// </summary>
        private byte flgAlter;
        /// <summary>
        /// Declared as decimal, unlike the surrounding byte fields, so it can carry fractions,
        /// negatives and values above 255. Code that copies it into or out of the byte members
        /// needs an explicit conversion.
        /// </summary>
        private decimal flgArrprz;
        private byte flgArtcli;
        private byte flgArtesaur;
        private byte flgArtfor;
        private byte flgArtprzero;
        private byte flgBasevar;
        private byte flgCalopeso;
        private byte flgCamart;
        private byte flgCampgru;
        private byte flgConc;
        private byte flgConfmult;
        private byte flgContribinteg;
        private byte flgContribprev;
        private byte flgEsclscpiede;
        private byte flgExscorm;
        private byte flgInvpre0;
        private byte flgIvacomp;
        private byte flgIvarid;
        private byte flgNoscmag;
        private byte flgQtaneg;
        private byte flgQualita;
        private byte flgRicgiac;
        private byte flgRicgiacCosti;
        private byte flgRitacc;
        private byte flgRitenas;
        private byte flgSoloimpr;
        private byte flgSost;
        private byte flgStagion;
        private byte flgStgior;
        private byte flgStinv;
        private byte flgUbicdinam;
        private byte flgVarart;
        private byte flgVardesc;
        private byte flgVariato;
        private System.Nullable<decimal> ggrifcalop;
        private string grucamp;
        private System.Nullable<decimal> idmediaCg99;
        private byte indcalcpre1;
        private byte indcalcpre2;
        private byte indcalcqta1;
        private byte indcalcqta2;
        private byte inddecqta;
        private byte indfatconv;
        private byte indfittizio;
        /// <summary>
        /// Nullable byte, so unlike the plain byte indicators it can express "not set" separately
        /// from 0. The same holds for indvareridiba further down.
        /// </summary>
        private System.Nullable<byte> indgenvardiba;
        private byte indmerceart62;
        private byte indqtamul;
        private byte indspacq;
        private byte indspven;
        private byte indtotart;
        private byte indum2;
        private System.Nullable<byte> indvareridiba;
        private System.Nullable<System.DateTime> lastchange;
        private System.Nullable<decimal> moltbase;
        private string opzioneMg5e;
        private System.Nullable<decimal> perccalop;
        private System.Nullable<decimal> perprov;
        private System.Nullable<decimal> qtaminacq;
        private System.Nullable<decimal> qtaminvend;
        private System.Nullable<decimal> qtamulacq;
        private System.Nullable<decimal> qtamulven;
        private System.Nullable<decimal> regprov;
        private System.Nullable<decimal> rigacolprov;
        private System.Nullable<decimal> stagaggmm;
        private System.Nullable<decimal> stagdaggmm;
        private string um1;
        private string um2;
        private string variante;
        /// <summary>
        /// Three fields share the CodIvaCODTO type. On the wire they are told apart only by their
        /// member names, so swapping assignments between them is not detected here.
        /// </summary>
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO codIvaCO;
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO codIvaCOCompensativa;
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO codIvaCORidotta;
        /// <summary>
        /// Arrays are held by reference. The property hands out the same array instance it stores,
        /// so changing an element through the getter changes this DTO, and so does any change
        /// through the array that was passed to the setter.
        /// </summary>
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.ConfezioneArticoloMGDTO[] confezioniArticoloMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.DescrizioneArticoloMGDTO[] datoDescrizione;
        /// <summary>
        /// Related-object fields hold references to other DTOs and start as null. A null is sent as
        /// a nil element, so a consumer must null-check each one before walking into it.
        /// </summary>
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.FamigliaMGDTO famigliaMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoArticoliMGDTO gruppoArticoliMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico1MGDTO gruppoStatistico1MG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico2MGDTO gruppoStatistico2MG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico3MGDTO gruppoStatistico3MG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico4MGDTO gruppoStatistico4MG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.ClassificazioneArticoloFittizioMGDTO indicatoreFittizio;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.MarcaMGDTO marcaMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.SottoFamigliaMGDTO sottoFamigliaMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.SottoGruppoArticoliMGDTO sottoGruppoArticoliMG;
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.StatoArticoloMGDTO statoArticoloMG;
        private SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO statoAttualeCO;

        /// <summary>
        /// With no Order on any DataMember, the serializer writes whatever data members the base
        /// type declares first, then these members in ordinal order of their names. Guid therefore
        /// goes after Ggrifcalop, Grucamp and the GruppoArticoliMG and GruppoStatistico members
        /// ("Gr" sorts before "Gu"), not at the top where it is declared.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Guid Guid
        {
            get
            {
                return this.guid;
            }
            // Internal setter: code outside this assembly can read Guid but cannot assign it. The
            // data contract serializer can still fill it when deserializing, because it reaches
            // non-public setters through reflection.
            internal set
            {
                this.guid = value;
            }
        }

        /// <summary>
        /// Wire order follows ordinal comparison, where uppercase letters sort before lowercase.
        /// "CodIvaCO" compares 'I' (0x49) with 'a' (0x61) against "Codabcacq", so CodIvaCO,
        /// CodIvaCOCompensativa and CodIvaCORidotta are written before Codabcacq even though they
        /// are declared near the end. Elements that arrive out of the expected order are not
        /// assigned and keep their defaults.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codabcacq
        {
            get
            {
                return this.codabcacq;
            }
            // Stores the value as given. Null, empty and whitespace strings are all accepted, and
            // the same is true of every setter in this class.
            set
            {
                this.codabcacq = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codabcprod
        {
            get
            {
                return this.codabcprod;
            }
            set
            {
                this.codabcprod = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codabcriman
        {
            get
            {
                return this.codabcriman;
            }
            set
            {
                this.codabcriman = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codabcvend
        {
            get
            {
                return this.codabcvend;
            }
            set
            {
                this.codabcvend = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codcheckgiac
        {
            get
            {
                return this.codcheckgiac;
            }
            set
            {
                this.codcheckgiac = value;
            }
        }

        /// <summary>
        /// Renaming a DataMember property changes its element name and its place in the ordinal
        /// ordering. For example, CodiceArticoloMG sorts before Codinterno because 'c' is less than
        /// 'n'. Either change stops existing peers from matching the element.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string CodiceArticoloMG
        {
            get
            {
                return this.codiceArticoloMG;
            }
            set
            {
                this.codiceArticoloMG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codinterno
        {
            get
            {
                return this.codinterno;
            }
            set
            {
                this.codinterno = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codspacq
        {
            get
            {
                return this.codspacq;
            }
            set
            {
                this.codspacq = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codspven
        {
            get
            {
                return this.codspven;
            }
            set
            {
                this.codspven = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Codtabprov
        {
            get
            {
                return this.codtabprov;
            }
            set
            {
                this.codtabprov = value;
            }
        }

        /// <summary>
        /// A single string kept separately from the DatoDescrizione array. No code in this class
        /// derives one from the other, so both must be set by the caller if both are expected.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string CurrentDescription
        {
            get
            {
                return this.currentDescription;
            }
            set
            {
                this.currentDescription = value;
            }
        }

        /// <summary>
        /// Non-nullable decimal, so it is always written. An unset value travels as 0.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Ditta
        {
            get
            {
                return this.ditta;
            }
            set
            {
                this.ditta = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Divprez
        {
            get
            {
                return this.divprez;
            }
            set
            {
                this.divprez = value;
            }
        }

        /// <summary>
        /// DateTime keeps its Kind on the wire: Utc values are written with a 'Z', Local values
        /// with an offset, and Unspecified values with neither. Mixing kinds between Dtcreaz and
        /// Dtultagganag can make comparisons on the receiving side shift by the local offset.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime Dtcreaz
        {
            get
            {
                return this.dtcreaz;
            }
            set
            {
                this.dtcreaz = value;
            }
        }

        /// <summary>
        /// Nullable, so null means no date was given. This differs from the non-nullable Dtcreaz
        /// and Dtultagganag, which can only signal "unset" as DateTime.MinValue.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<System.DateTime> Dtdismisart
        {
            get
            {
                return this.dtdismisart;
            }
            set
            {
                this.dtdismisart = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime Dtultagganag
        {
            get
            {
                return this.dtultagganag;
            }
            set
            {
                this.dtultagganag = value;
            }
        }

        /// <summary>
        /// Decimal is written as exact decimal text, so values such as 0.1 round-trip without
        /// binary rounding. Null is distinct from 0 here, because the type is nullable.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Fattconv
        {
            get
            {
                return this.fattconv;
            }
            set
            {
                this.fattconv = value;
            }
        }

        /// <summary>
        /// Each Flg byte property takes any value from 0 to 255. Nothing restricts them to 0 and 1,
        /// so readers should not assume a boolean range unless the producing code guarantees it.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgAlter
        {
            get
            {
                return this.flgAlter;
            }
            set
            {
                this.flgAlter = value;
            }
        }

        /// <summary>
        /// The one Flg member typed decimal. Its element therefore carries decimal text such as
        /// 1.5, and a peer that expects a byte-sized integer there will fail to read fractional or
        /// large values.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public decimal FlgArrprz
        {
            get
            {
                return this.flgArrprz;
            }
            set
            {
                this.flgArrprz = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgArtcli
        {
            get
            {
                return this.flgArtcli;
            }
            set
            {
                this.flgArtcli = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgArtesaur
        {
            get
            {
                return this.flgArtesaur;
            }
            set
            {
                this.flgArtesaur = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgArtfor
        {
            get
            {
                return this.flgArtfor;
            }
            set
            {
                this.flgArtfor = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgArtprzero
        {
            get
            {
                return this.flgArtprzero;
            }
            set
            {
                this.flgArtprzero = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgBasevar
        {
            get
            {
                return this.flgBasevar;
            }
            set
            {
                this.flgBasevar = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgCalopeso
        {
            get
            {
                return this.flgCalopeso;
            }
            set
            {
                this.flgCalopeso = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgCamart
        {
            get
            {
                return this.flgCamart;
            }
            set
            {
                this.flgCamart = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgCampgru
        {
            get
            {
                return this.flgCampgru;
            }
            set
            {
                this.flgCampgru = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgConc
        {
            get
            {
                return this.flgConc;
            }
            set
            {
                this.flgConc = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgConfmult
        {
            get
            {
                return this.flgConfmult;
            }
            set
            {
                this.flgConfmult = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgContribinteg
        {
            get
            {
                return this.flgContribinteg;
            }
            set
            {
                this.flgContribinteg = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgContribprev
        {
            get
            {
                return this.flgContribprev;
            }
            set
            {
                this.flgContribprev = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgEsclscpiede
        {
            get
            {
                return this.flgEsclscpiede;
            }
            set
            {
                this.flgEsclscpiede = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgExscorm
        {
            get
            {
                return this.flgExscorm;
            }
            set
            {
                this.flgExscorm = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgInvpre0
        {
            get
            {
                return this.flgInvpre0;
            }
            set
            {
                this.flgInvpre0 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgIvacomp
        {
            get
            {
                return this.flgIvacomp;
            }
            set
            {
                this.flgIvacomp = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgIvarid
        {
            get
            {
                return this.flgIvarid;
            }
            set
            {
                this.flgIvarid = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgNoscmag
        {
            get
            {
                return this.flgNoscmag;
            }
            set
            {
                this.flgNoscmag = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgQtaneg
        {
            get
            {
                return this.flgQtaneg;
            }
            set
            {
                this.flgQtaneg = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgQualita
        {
            get
            {
                return this.flgQualita;
            }
            set
            {
                this.flgQualita = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgRicgiac
        {
            get
            {
                return this.flgRicgiac;
            }
            set
            {
                this.flgRicgiac = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgRicgiacCosti
        {
            get
            {
                return this.flgRicgiacCosti;
            }
            set
            {
                this.flgRicgiacCosti = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgRitacc
        {
            get
            {
                return this.flgRitacc;
            }
            set
            {
                this.flgRitacc = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgRitenas
        {
            get
            {
                return this.flgRitenas;
            }
            set
            {
                this.flgRitenas = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgSoloimpr
        {
            get
            {
                return this.flgSoloimpr;
            }
            set
            {
                this.flgSoloimpr = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgSost
        {
            get
            {
                return this.flgSost;
            }
            set
            {
                this.flgSost = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgStagion
        {
            get
            {
                return this.flgStagion;
            }
            set
            {
                this.flgStagion = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgStgior
        {
            get
            {
                return this.flgStgior;
            }
            set
            {
                this.flgStgior = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgStinv
        {
            get
            {
                return this.flgStinv;
            }
            set
            {
                this.flgStinv = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgUbicdinam
        {
            get
            {
                return this.flgUbicdinam;
            }
            set
            {
                this.flgUbicdinam = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgVarart
        {
            get
            {
                return this.flgVarart;
            }
            set
            {
                this.flgVarart = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgVardesc
        {
            get
            {
                return this.flgVardesc;
            }
            set
            {
                this.flgVardesc = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte FlgVariato
        {
            get
            {
                return this.flgVariato;
            }
            set
            {
                this.flgVariato = value;
            }
        }

        /// <summary>
        /// Nullable decimal: null, 0 and any other value are three separate states, and all three
        /// survive serialization.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Ggrifcalop
        {
            get
            {
                return this.ggrifcalop;
            }
            set
            {
                this.ggrifcalop = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Grucamp
        {
            get
            {
                return this.grucamp;
            }
            set
            {
                this.grucamp = value;
            }
        }

        /// <summary>
        /// Nullable decimal. The class gives no link between this value and any of the nested DTO
        /// references.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> IdmediaCg99
        {
            get
            {
                return this.idmediaCg99;
            }
            set
            {
                this.idmediaCg99 = value;
            }
        }

        /// <summary>
        /// The Ind byte indicators behave like the Flg bytes: default 0, any value from 0 to 255
        /// accepted, and 0 always emitted because EmitDefaultValue stays true.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indcalcpre1
        {
            get
            {
                return this.indcalcpre1;
            }
            set
            {
                this.indcalcpre1 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indcalcpre2
        {
            get
            {
                return this.indcalcpre2;
            }
            set
            {
                this.indcalcpre2 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indcalcqta1
        {
            get
            {
                return this.indcalcqta1;
            }
            set
            {
                this.indcalcqta1 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indcalcqta2
        {
            get
            {
                return this.indcalcqta2;
            }
            set
            {
                this.indcalcqta2 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Inddecqta
        {
            get
            {
                return this.inddecqta;
            }
            set
            {
                this.inddecqta = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indfatconv
        {
            get
            {
                return this.indfatconv;
            }
            set
            {
                this.indfatconv = value;
            }
        }

        /// <summary>
        /// The byte Indfittizio and the object IndicatoreFittizio are stored independently, and
        /// neither setter updates the other. In wire order they are not adjacent: Indfittizio,
        /// Indgenvardiba, then IndicatoreFittizio, since "Indg" sorts before "Indi".
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indfittizio
        {
            get
            {
                return this.indfittizio;
            }
            set
            {
                this.indfittizio = value;
            }
        }

        /// <summary>
        /// Nullable byte: a missing or nil element leaves null rather than 0.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<byte> Indgenvardiba
        {
            get
            {
                return this.indgenvardiba;
            }
            set
            {
                this.indgenvardiba = value;
            }
        }

        /// <summary>
        /// Plain byte, so a missing element on deserialization reads back as 0 and cannot be told
        /// apart from a sent 0.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indmerceart62
        {
            get
            {
                return this.indmerceart62;
            }
            set
            {
                this.indmerceart62 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indqtamul
        {
            get
            {
                return this.indqtamul;
            }
            set
            {
                this.indqtamul = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indspacq
        {
            get
            {
                return this.indspacq;
            }
            set
            {
                this.indspacq = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indspven
        {
            get
            {
                return this.indspven;
            }
            set
            {
                this.indspven = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indtotart
        {
            get
            {
                return this.indtotart;
            }
            set
            {
                this.indtotart = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte Indum2
        {
            get
            {
                return this.indum2;
            }
            set
            {
                this.indum2 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<byte> Indvareridiba
        {
            get
            {
                return this.indvareridiba;
            }
            set
            {
                this.indvareridiba = value;
            }
        }

        /// <summary>
        /// Nullable DateTime. Null is sent as nil, and a set value keeps its DateTimeKind just as
        /// Dtcreaz does.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<System.DateTime> Lastchange
        {
            get
            {
                return this.lastchange;
            }
            set
            {
                this.lastchange = value;
            }
        }

        /// <summary>
        /// Nullable decimal. No code here combines it with Fattconv or the quantity members.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Moltbase
        {
            get
            {
                return this.moltbase;
            }
            set
            {
                this.moltbase = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OpzioneMg5e
        {
            get
            {
                return this.opzioneMg5e;
            }
            set
            {
                this.opzioneMg5e = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Perccalop
        {
            get
            {
                return this.perccalop;
            }
            set
            {
                this.perccalop = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Perprov
        {
            get
            {
                return this.perprov;
            }
            set
            {
                this.perprov = value;
            }
        }

        /// <summary>
        /// The four Qta members are nullable decimals with no range check, so negative or zero
        /// values pass through unchanged. Their wire order is Qtaminacq, Qtaminvend, Qtamulacq,
        /// Qtamulven, which here matches the declaration order.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Qtaminacq
        {
            get
            {
                return this.qtaminacq;
            }
            set
            {
                this.qtaminacq = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Qtaminvend
        {
            get
            {
                return this.qtaminvend;
            }
            set
            {
                this.qtaminvend = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Qtamulacq
        {
            get
            {
                return this.qtamulacq;
            }
            set
            {
                this.qtamulacq = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Qtamulven
        {
            get
            {
                return this.qtamulven;
            }
            set
            {
                this.qtamulven = value;
            }
        }

        /// <summary>
        /// Nullable decimal, stored and sent unchanged.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Regprov
        {
            get
            {
                return this.regprov;
            }
            set
            {
                this.regprov = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Rigacolprov
        {
            get
            {
                return this.rigacolprov;
            }
            set
            {
                this.rigacolprov = value;
            }
        }

        /// <summary>
        /// Stagaggmm and Stagdaggmm are separate nullable decimals. No ordering or relation between
        /// them is enforced.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Stagaggmm
        {
            get
            {
                return this.stagaggmm;
            }
            set
            {
                this.stagaggmm = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Nullable<decimal> Stagdaggmm
        {
            get
            {
                return this.stagdaggmm;
            }
            set
            {
                this.stagdaggmm = value;
            }
        }

        /// <summary>
        /// Um1 and Um2 are free strings. Nothing here ties them to Indum2, Fattconv or Indfatconv.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Um1
        {
            get
            {
                return this.um1;
            }
            set
            {
                this.um1 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Um2
        {
            get
            {
                return this.um2;
            }
            set
            {
                this.um2 = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Variante
        {
            get
            {
                return this.variante;
            }
            set
            {
                this.variante = value;
            }
        }

        /// <summary>
        /// Holds a reference, not a copy. If CodIvaCO and CodIvaCORidotta are set to the same
        /// object, the serializer writes it once under each member unless that type's contract
        /// preserves references. After a round-trip the two members are then separate objects, and
        /// changing one no longer changes the other.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO CodIvaCO
        {
            get
            {
                return this.codIvaCO;
            }
            set
            {
                this.codIvaCO = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO CodIvaCOCompensativa
        {
            get
            {
                return this.codIvaCOCompensativa;
            }
            set
            {
                this.codIvaCOCompensativa = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO CodIvaCORidotta
        {
            get
            {
                return this.codIvaCORidotta;
            }
            set
            {
                this.codIvaCORidotta = value;
            }
        }

        /// <summary>
        /// Null and an empty array are different on the wire: null becomes a nil element and
        /// deserializes to null, while a zero-length array becomes an empty element and
        /// deserializes to a zero-length array. Consumers should handle both.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.ConfezioneArticoloMGDTO[] ConfezioniArticoloMG
        {
            get
            {
                return this.confezioniArticoloMG;
            }
            set
            {
                this.confezioniArticoloMG = value;
            }
        }

        /// <summary>
        /// Same reference semantics as ConfezioniArticoloMG. Replacing an element in the returned
        /// array alters this DTO without going through the setter.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.DescrizioneArticoloMGDTO[] DatoDescrizione
        {
            get
            {
                return this.datoDescrizione;
            }
            set
            {
                this.datoDescrizione = value;
            }
        }

        /// <summary>
        /// Nested DTO reference, null until set. FamigliaMG and SottoFamigliaMG are assigned
        /// independently, so nothing here guarantees that a SottoFamigliaMG belongs to the
        /// FamigliaMG set beside it.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.FamigliaMGDTO FamigliaMG
        {
            get
            {
                return this.famigliaMG;
            }
            set
            {
                this.famigliaMG = value;
            }
        }

        /// <summary>
        /// Like the family pair, GruppoArticoliMG and SottoGruppoArticoliMG are unrelated at this
        /// level, and consistency between them is left to callers.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoArticoliMGDTO GruppoArticoliMG
        {
            get
            {
                return this.gruppoArticoliMG;
            }
            set
            {
                this.gruppoArticoliMG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico1MGDTO GruppoStatistico1MG
        {
            get
            {
                return this.gruppoStatistico1MG;
            }
            set
            {
                this.gruppoStatistico1MG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico2MGDTO GruppoStatistico2MG
        {
            get
            {
                return this.gruppoStatistico2MG;
            }
            set
            {
                this.gruppoStatistico2MG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico3MGDTO GruppoStatistico3MG
        {
            get
            {
                return this.gruppoStatistico3MG;
            }
            set
            {
                this.gruppoStatistico3MG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.GruppoStatistico4MGDTO GruppoStatistico4MG
        {
            get
            {
                return this.gruppoStatistico4MG;
            }
            set
            {
                this.gruppoStatistico4MG = value;
            }
        }

        /// <summary>
        /// The wire name is IndicatoreFittizio even though the type is
        /// ClassificazioneArticoloFittizioMGDTO. Peers match on the member name, not on the type
        /// name.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.ClassificazioneArticoloFittizioMGDTO IndicatoreFittizio
        {
            get
            {
                return this.indicatoreFittizio;
            }
            set
            {
                this.indicatoreFittizio = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.MarcaMGDTO MarcaMG
        {
            get
            {
                return this.marcaMG;
            }
            set
            {
                this.marcaMG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.SottoFamigliaMGDTO SottoFamigliaMG
        {
            get
            {
                return this.sottoFamigliaMG;
            }
            set
            {
                this.sottoFamigliaMG = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.SottoGruppoArticoliMGDTO SottoGruppoArticoliMG
        {
            get
            {
                return this.sottoGruppoArticoliMG;
            }
            set
            {
                this.sottoGruppoArticoliMG = value;
            }
        }

        /// <summary>
        /// Nested reference. It may be null, and no code in this class sets a fallback.
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.StatoArticoloMGDTO StatoArticoloMG
        {
            get
            {
                return this.statoArticoloMG;
            }
            set
            {
                this.statoArticoloMG = value;
            }
        }

        /// <summary>
        /// Comes from the CO_Extendibility namespace rather than the table DTO namespaces. It is
        /// the last element in wire order because "StatoAt" sorts after "StatoAr".
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        public SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO StatoAttualeCO
        {
            get
            {
                return this.statoAttualeCO;
            }
            // Stores the reference unchanged. Later changes to that object are visible through
            // this DTO.
            set
            {
                this.statoAttualeCO = value;
            }
        }
    }
}
