/*
 * Defines a persisted stock-data entity mapped to table MG67_SCORTE, with change-notifying
 * properties, a four-part composite key and equality built on that key. Three key parts,
 * CodArtMg66, DittaCg18 and OpzioneMg5e, are read from the ArticoloMG parent whenever one is
 * attached, and from local fields otherwise. The fourth part, CodDepMg58, is filled by assigning
 * the DepositoMG navigation property. The nested DatoScorteMGKey reads and writes through its
 * owning entity when it has one, and the entity's key setters push changes back into CurrentKey,
 * so the key and the entity stay in step in both directions. Every other property is a plain value
 * that raises OnPropertyChanging and OnPropertyChanged only when the new value differs from the
 * stored one.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;
    using System.Runtime.Serialization;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Biz.Security;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Classification;
    using SolraDex.AlyCE.Common.DataBinding;
    using SolraDex.AlyCE.Common.Tile;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Contracts;

    partial class DatoScorteMG_Validations
    {
    }

    /// <summary>
    /// The metadata type supplies validation attributes, and the static constructor also registers
    /// it with TypeDescriptor. IsReference keeps object identity when the entity graph is
    /// serialized, so a shared instance is written once and referenced after that.
    /// </summary>
    [MetadataType(typeof(DatoScorteMG_Validations))]
    [DataContract(IsReference = true)]
    public class DatoScorteMG : BaseEntity, IEntityWithTypedKey<DatoScorteMG.DatoScorteMGKey>
    {
        /// <summary>
        /// Physical column names, one per mapped property, all carrying the table's prefix. Each
        /// entry pairs with the entry of the same name in Informations.
        /// </summary>
        public static class DatabaseInformations
        {
            public const string TableName = @"MG67_SCORTE";
            public const string CodArtMg66 = @"MG67_CODART_MG66";
			public const string CodDepMg58 = @"MG67_CODDEP_MG58";
			public const string DittaCg18 = @"MG67_DITTA_CG18";
			public const string FlgConsmens = @"MG67_FLGCONSMENS";
			public const string FlgDeppref = @"MG67_FLGDEPPREF";
			public const string FlgScorsicur = @"MG67_FLGSCORSICUR";
			public const string FlgScorteaut = @"MG67_FLGSCORTEAUT";
			public const string Frazmrp = @"MG67_FRAZMRP";
			public const string Ggarrmerce = @"MG67_GGARRMERCE";
			public const string Ggcoperlotto = @"MG67_GGCOPERLOTTO";
			public const string IdmediaCg99 = @"MG67_IDMEDIA_CG99";
			public const string IndCalqtafabb = @"MG67_INDCALQTAFABB";
			public const string IndCopertura = @"MG67_INDCOPERTURA";
			public const string IndDepprelvers = @"MG67_INDDEPPRELVERS";
			public const string IndGeslotto = @"MG67_INDGESLOTTO";
			public const string IndGesscorfab = @"MG67_INDGESSCORFAB";
			public const string IndRotazione = @"MG67_INDROTAZIONE";
			public const string Livelloriord = @"MG67_LIVELLORIORD";
			public const string Lottoeconom = @"MG67_LOTTOECONOM";
			public const string Lottominriod = @"MG67_LOTTOMINRIOD";
			public const string Lottoriod = @"MG67_LOTTORIOD";
			public const string OpzioneMg5e = @"MG67_OPZIONE_MG5E";
			public const string Percinccons01 = @"MG67_PERCINCCONS01";
			public const string Percinccons02 = @"MG67_PERCINCCONS02";
			public const string Percinccons03 = @"MG67_PERCINCCONS03";
			public const string Percinccons04 = @"MG67_PERCINCCONS04";
			public const string Percinccons05 = @"MG67_PERCINCCONS05";
			public const string Percinccons06 = @"MG67_PERCINCCONS06";
			public const string Percinccons07 = @"MG67_PERCINCCONS07";
			public const string Percinccons08 = @"MG67_PERCINCCONS08";
			public const string Percinccons09 = @"MG67_PERCINCCONS09";
			public const string Percinccons10 = @"MG67_PERCINCCONS10";
			public const string Percinccons11 = @"MG67_PERCINCCONS11";
			public const string Percinccons12 = @"MG67_PERCINCCONS12";
			public const string Percvarcons = @"MG67_PERCVARCONS";
			public const string Percvartempo = @"MG67_PERCVARTEMPO";
			public const string Qtastanprod = @"MG67_QTASTANPROD";
			public const string Scortamax = @"MG67_SCORTAMAX";
			public const string Scortamin = @"MG67_SCORTAMIN";
			public const string Scortasicur = @"MG67_SCORTASICUR";
			public const string Tempofixprod = @"MG67_TEMPOFIXPROD";
			public const string Tempovarprod = @"MG67_TEMPOVARPROD";
        }

        /// <summary>
        /// Logical names used as property-change and lookup strings. Besides one entry per column,
        /// it lists Parent and DepositoMG, which have no column of their own, and EntityName and
        /// EntitySetName for the entity itself.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = @"DatoScorteMG";
            public const string EntitySetName = @"DatoScorteMGSet";
            public const string CodArtMg66 = @"CodArtMg66";
			public const string CodDepMg58 = @"CodDepMg58";
			public const string DittaCg18 = @"DittaCg18";
			public const string FlgConsmens = @"FlgConsmens";
			public const string FlgDeppref = @"FlgDeppref";
			public const string FlgScorsicur = @"FlgScorsicur";
			public const string FlgScorteaut = @"FlgScorteaut";
			public const string Frazmrp = @"Frazmrp";
			public const string Ggarrmerce = @"Ggarrmerce";
			public const string Ggcoperlotto = @"Ggcoperlotto";
			public const string IdmediaCg99 = @"IdmediaCg99";
			public const string IndCalqtafabb = @"IndCalqtafabb";
			public const string IndCopertura = @"IndCopertura";
			public const string IndDepprelvers = @"IndDepprelvers";
			public const string IndGeslotto = @"IndGeslotto";
			public const string IndGesscorfab = @"IndGesscorfab";
			public const string IndRotazione = @"IndRotazione";
			public const string Livelloriord = @"Livelloriord";
			public const string Lottoeconom = @"Lottoeconom";
			public const string Lottominriod = @"Lottominriod";
			public const string Lottoriod = @"Lottoriod";
			public const string OpzioneMg5e = @"OpzioneMg5e";
			public const string Percinccons01 = @"Percinccons01";
			public const string Percinccons02 = @"Percinccons02";
			public const string Percinccons03 = @"Percinccons03";
			public const string Percinccons04 = @"Percinccons04";
			public const string Percinccons05 = @"Percinccons05";
			public const string Percinccons06 = @"Percinccons06";
			public const string Percinccons07 = @"Percinccons07";
			public const string Percinccons08 = @"Percinccons08";
			public const string Percinccons09 = @"Percinccons09";
			public const string Percinccons10 = @"Percinccons10";
			public const string Percinccons11 = @"Percinccons11";
			public const string Percinccons12 = @"Percinccons12";
			public const string Percvarcons = @"Percvarcons";
			public const string Percvartempo = @"Percvartempo";
			public const string Qtastanprod = @"Qtastanprod";
			public const string Scortamax = @"Scortamax";
			public const string Scortamin = @"Scortamin";
			public const string Scortasicur = @"Scortasicur";
			public const string Tempofixprod = @"Tempofixprod";
			public const string Tempovarprod = @"Tempovarprod";
			public const string Parent = @"Parent";
			public const string DepositoMG = @"DepositoMG";
        }


        /// <summary>
        /// Backing field for the article key part. The getter returns it only while no Parent is
        /// set. While a Parent is set, the field still receives values silently, so after the
        /// parent is cleared it holds the value copied when that parent was assigned.
        /// </summary>
        string field_CodArtMg66;
        /// <summary>
        /// Mandatory and MaxTextLength(25) are attributes for validators to read. The setter itself
        /// accepts any string, including null or a longer one.
        /// </summary>
        [DataMember, MaxTextLength(25),Mandatory]
        internal string CodArtMg66 
        { 
            // While a Parent is attached, the value comes from the parent's CodiceArticoloMG, so a
            // child always reports its article's code. The cast to string throws if the parent
            // returns a value of another type.
            get
            {
                if (this.Parent != null )
                    return (string)this.Parent.GetPropertyValue("CodiceArticoloMG");
                else
                    return this.field_CodArtMg66;
            }
            // Private setter, reached from the Parent setter and from the nested key class. Only
            // when the entity is detached and the value changes does it notify and update
            // CurrentKey. In every other case it stores the value without events, which is how the
            // Parent setter takes its snapshot.
            private set { 
                if (!object.Equals(value, this.field_CodArtMg66) && this.Parent==null )
                {
                    OnPropertyChanging("CodArtMg66");
                    // The field is assigned before the key is updated because the key's setter
                    // writes back into this property. Example: setting "A1" over "A0" stores "A1",
                    // then the key calls this setter with "A1", which now equals the field, so the
                    // call lands in the else branch instead of recursing.
                    this.field_CodArtMg66 = value;
                    this.CurrentKey.CodArtMg66 = value;
                    OnPropertyChanged("CodArtMg66");
               }
                else
                {
                    // Reached when the value is unchanged or a Parent is attached. No events fire
                    // and CurrentKey is not touched, so with a parent the getter keeps returning
                    // the parent's value even though this field changed.
                    this.field_CodArtMg66 = value;
                }
            }
        }

        /// <summary>
        /// Depot key part. It has no parent source, and its setter does not write CurrentKey. A key
        /// that has an owner still sees the new value, because the key's getter reads this property
        /// through the owner.
        /// </summary>
        private string field_CodDepMg58;
        /// <summary>
        /// The setter stores the text exactly as given, so "ab" stays "ab" here. Any upper-casing
        /// is left to code that reads the UpperCase attribute.
        /// </summary>
        [DataMember, MaxTextLength(2), UpperCase,Mandatory]
        public string CodDepMg58
        {
            get { return this.field_CodDepMg58; }
            // Internal setter, called by the DepositoMG setter and by the nested key. The
            // DepositoMG setter overwrites this value with the depot's CodDep, or with null when
            // the depot is cleared.
            internal set{  
                if (!object.Equals(value, this.field_CodDepMg58))
                {
                    OnPropertyChanging("CodDepMg58");
                    this.field_CodDepMg58 = value;
                    OnPropertyChanged("CodDepMg58");
               }
            }
        }

        /// <summary>
        /// Company key part. It follows the same parent-or-field rule as CodArtMg66, with decimal
        /// as the stored type and 0m as its default.
        /// </summary>
        decimal field_DittaCg18;
        /// <summary>
        /// WellFormedNumber(5, 0) and Mandatory are read by validators. The setter itself accepts
        /// any decimal.
        /// </summary>
        [DataMember, WellFormedNumber(5, 0),Mandatory]
        internal decimal DittaCg18 
        { 
            get
            {
                // Reads the parent's Ditta value. The unboxing cast to decimal throws if that
                // value is null or is a boxed value of another type.
                if (this.Parent != null )
                    return (decimal)this.Parent.GetPropertyValue("Ditta");
                else
                    return this.field_DittaCg18;
            }
            // Same rule as CodArtMg66. It notifies and updates the key only when the entity is
            // detached and the value changes; otherwise it stores the value silently.
            private set { 
                if (!object.Equals(value, this.field_DittaCg18) && this.Parent==null )
                {
                    OnPropertyChanging("DittaCg18");
                    // The field is set before the key, so when the key writes back it finds an
                    // equal value and ends in the else branch.
                    this.field_DittaCg18 = value;
                    this.CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
               }
                else
                {
                    this.field_DittaCg18 = value;
                }
            }
        }

        /// <summary>
        /// The byte flags and indicators accept the whole 0–255 range. No setter restricts them to
        /// particular codes.
        /// </summary>
        private byte field_FlgConsmens;
        [DataMember,Mandatory]
        public byte FlgConsmens
        {
            get { return this.field_FlgConsmens; }
            // object.Equals compares the boxed bytes by value, so only a real change raises the
            // paired events. Assigning the value already stored does nothing.
            set{  
                if (!object.Equals(value, this.field_FlgConsmens))
                {
                    OnPropertyChanging("FlgConsmens");
                    this.field_FlgConsmens = value;
                    OnPropertyChanged("FlgConsmens");
               }
            }
        }

        private byte field_FlgDeppref;
        [DataMember,Mandatory]
        public byte FlgDeppref
        {
            get { return this.field_FlgDeppref; }
            set{  
                if (!object.Equals(value, this.field_FlgDeppref))
                {
                    OnPropertyChanging("FlgDeppref");
                    this.field_FlgDeppref = value;
                    OnPropertyChanged("FlgDeppref");
               }
            }
        }

        private byte field_FlgScorsicur;
        [DataMember,Mandatory]
        public byte FlgScorsicur
        {
            get { return this.field_FlgScorsicur; }
            set{  
                if (!object.Equals(value, this.field_FlgScorsicur))
                {
                    OnPropertyChanging("FlgScorsicur");
                    this.field_FlgScorsicur = value;
                    OnPropertyChanged("FlgScorsicur");
               }
            }
        }

        private byte field_FlgScorteaut;
        [DataMember,Mandatory]
        public byte FlgScorteaut
        {
            get { return this.field_FlgScorteaut; }
            set{  
                if (!object.Equals(value, this.field_FlgScorteaut))
                {
                    OnPropertyChanging("FlgScorteaut");
                    this.field_FlgScorteaut = value;
                    OnPropertyChanged("FlgScorteaut");
               }
            }
        }

        /// <summary>
        /// Decimal setters compare with object.Equals, which uses decimal value equality. With 1.0m
        /// stored, assigning 1.00m counts as unchanged: it raises no events and keeps the stored
        /// 1.0m with its original scale.
        /// </summary>
        private decimal field_Frazmrp;
        [DataMember,WellFormedNumber(2, 0),Mandatory]
        public decimal Frazmrp
        {
            get { return this.field_Frazmrp; }
            set{  
                if (!object.Equals(value, this.field_Frazmrp))
                {
                    OnPropertyChanging("Frazmrp");
                    this.field_Frazmrp = value;
                    OnPropertyChanged("Frazmrp");
               }
            }
        }

        private decimal field_Ggarrmerce;
        [DataMember,WellFormedNumber(6, 3),Mandatory]
        public decimal Ggarrmerce
        {
            get { return this.field_Ggarrmerce; }
            set{  
                if (!object.Equals(value, this.field_Ggarrmerce))
                {
                    OnPropertyChanging("Ggarrmerce");
                    this.field_Ggarrmerce = value;
                    OnPropertyChanged("Ggarrmerce");
               }
            }
        }

        /// <summary>
        /// Nullable decimals like this one carry no Mandatory attribute. object.Equals(null, null)
        /// is true, so clearing a value that is already null is silent. Going from 2.5m to null, or
        /// from null to 0m, raises the events.
        /// </summary>
        private decimal? field_Ggcoperlotto;
        [DataMember,WellFormedNumber(6, 3)]
        public decimal? Ggcoperlotto
        {
            get { return this.field_Ggcoperlotto; }
            set{  
                if (!object.Equals(value, this.field_Ggcoperlotto))
                {
                    OnPropertyChanging("Ggcoperlotto");
                    this.field_Ggcoperlotto = value;
                    OnPropertyChanged("Ggcoperlotto");
               }
            }
        }

        /// <summary>
        /// WellFormedNumber(12, 0) is only metadata. The setter stores fractional values unchanged.
        /// </summary>
        private decimal? field_IdmediaCg99;
        [DataMember,WellFormedNumber(12, 0)]
        public decimal? IdmediaCg99
        {
            get { return this.field_IdmediaCg99; }
            set{  
                if (!object.Equals(value, this.field_IdmediaCg99))
                {
                    OnPropertyChanging("IdmediaCg99");
                    this.field_IdmediaCg99 = value;
                    OnPropertyChanged("IdmediaCg99");
               }
            }
        }

        private byte field_IndCalqtafabb;
        [DataMember,Mandatory]
        public byte IndCalqtafabb
        {
            get { return this.field_IndCalqtafabb; }
            set{  
                if (!object.Equals(value, this.field_IndCalqtafabb))
                {
                    OnPropertyChanging("IndCalqtafabb");
                    this.field_IndCalqtafabb = value;
                    OnPropertyChanged("IndCalqtafabb");
               }
            }
        }

        private decimal? field_IndCopertura;
        [DataMember,WellFormedNumber(14, 3)]
        public decimal? IndCopertura
        {
            get { return this.field_IndCopertura; }
            set{  
                if (!object.Equals(value, this.field_IndCopertura))
                {
                    OnPropertyChanging("IndCopertura");
                    this.field_IndCopertura = value;
                    OnPropertyChanged("IndCopertura");
               }
            }
        }

        /// <summary>
        /// Non-nullable decimal, so a new entity holds 0m here until it is assigned. The same holds
        /// for every Mandatory decimal and byte in this class.
        /// </summary>
        private decimal field_IndDepprelvers;
        [DataMember,WellFormedNumber(2, 0),Mandatory]
        public decimal IndDepprelvers
        {
            get { return this.field_IndDepprelvers; }
            set{  
                if (!object.Equals(value, this.field_IndDepprelvers))
                {
                    OnPropertyChanging("IndDepprelvers");
                    this.field_IndDepprelvers = value;
                    OnPropertyChanged("IndDepprelvers");
               }
            }
        }

        private byte field_IndGeslotto;
        [DataMember,Mandatory]
        public byte IndGeslotto
        {
            get { return this.field_IndGeslotto; }
            set{  
                if (!object.Equals(value, this.field_IndGeslotto))
                {
                    OnPropertyChanging("IndGeslotto");
                    this.field_IndGeslotto = value;
                    OnPropertyChanged("IndGeslotto");
               }
            }
        }

        private byte field_IndGesscorfab;
        [DataMember,Mandatory]
        public byte IndGesscorfab
        {
            get { return this.field_IndGesscorfab; }
            set{  
                if (!object.Equals(value, this.field_IndGesscorfab))
                {
                    OnPropertyChanging("IndGesscorfab");
                    this.field_IndGesscorfab = value;
                    OnPropertyChanged("IndGesscorfab");
               }
            }
        }

        private decimal? field_IndRotazione;
        [DataMember,WellFormedNumber(14, 3)]
        public decimal? IndRotazione
        {
            get { return this.field_IndRotazione; }
            set{  
                if (!object.Equals(value, this.field_IndRotazione))
                {
                    OnPropertyChanging("IndRotazione");
                    this.field_IndRotazione = value;
                    OnPropertyChanged("IndRotazione");
               }
            }
        }

        /// <summary>
        /// Livelloriord, Scortamin and Scortamax are set independently. No setter compares one with
        /// another, so each stores exactly what it is given.
        /// </summary>
        private decimal field_Livelloriord;
        [DataMember,WellFormedNumber(14, 3),Mandatory]
        public decimal Livelloriord
        {
            get { return this.field_Livelloriord; }
            set{  
                if (!object.Equals(value, this.field_Livelloriord))
                {
                    OnPropertyChanging("Livelloriord");
                    this.field_Livelloriord = value;
                    OnPropertyChanged("Livelloriord");
               }
            }
        }

        private decimal field_Lottoeconom;
        [DataMember,WellFormedNumber(14, 3),Mandatory]
        public decimal Lottoeconom
        {
            get { return this.field_Lottoeconom; }
            set{  
                if (!object.Equals(value, this.field_Lottoeconom))
                {
                    OnPropertyChanging("Lottoeconom");
                    this.field_Lottoeconom = value;
                    OnPropertyChanged("Lottoeconom");
               }
            }
        }

        private decimal? field_Lottominriod;
        [DataMember,WellFormedNumber(14, 3)]
        public decimal? Lottominriod
        {
            get { return this.field_Lottominriod; }
            set{  
                if (!object.Equals(value, this.field_Lottominriod))
                {
                    OnPropertyChanging("Lottominriod");
                    this.field_Lottominriod = value;
                    OnPropertyChanged("Lottominriod");
               }
            }
        }

        private decimal field_Lottoriod;
        [DataMember,WellFormedNumber(14, 3),Mandatory]
        public decimal Lottoriod
        {
            get { return this.field_Lottoriod; }
            set{  
                if (!object.Equals(value, this.field_Lottoriod))
                {
                    OnPropertyChanging("Lottoriod");
                    this.field_Lottoriod = value;
                    OnPropertyChanged("Lottoriod");
               }
            }
        }

        /// <summary>
        /// Option key part. It is parent-sourced like CodArtMg66 but reads the parent's property of
        /// the same name. It lacks Mandatory, so null can reach the key, and GetHashCode maps null
        /// to 0.
        /// </summary>
        string field_OpzioneMg5e;
        [DataMember, MaxTextLength(20)]
        internal string OpzioneMg5e 
        { 
            get
            {
                // The cast to string throws if the parent's OpzioneMg5e holds a value of another
                // type.
                if (this.Parent != null )
                    return (string)this.Parent.GetPropertyValue("OpzioneMg5e");
                else
                    return this.field_OpzioneMg5e;
            }
            // Same notify-and-update-key-only-when-detached rule as the other parent-sourced key
            // parts.
            private set { 
                if (!object.Equals(value, this.field_OpzioneMg5e) && this.Parent==null )
                {
                    OnPropertyChanging("OpzioneMg5e");
                    // The field is assigned before CurrentKey so that the key's write-back finds
                    // an equal value and does not recurse.
                    this.field_OpzioneMg5e = value;
                    this.CurrentKey.OpzioneMg5e = value;
                    OnPropertyChanged("OpzioneMg5e");
               }
                else
                {
                    this.field_OpzioneMg5e = value;
                }
            }
        }

        /// <summary>
        /// Percinccons01 to Percinccons12 are twelve independent nullable values with identical
        /// rules. None is derived from another, and no setter checks their range or their sum.
        /// </summary>
        private decimal? field_Percinccons01;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons01
        {
            get { return this.field_Percinccons01; }
            set{  
                if (!object.Equals(value, this.field_Percinccons01))
                {
                    OnPropertyChanging("Percinccons01");
                    this.field_Percinccons01 = value;
                    OnPropertyChanged("Percinccons01");
               }
            }
        }

        private decimal? field_Percinccons02;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons02
        {
            get { return this.field_Percinccons02; }
            set{  
                if (!object.Equals(value, this.field_Percinccons02))
                {
                    OnPropertyChanging("Percinccons02");
                    this.field_Percinccons02 = value;
                    OnPropertyChanged("Percinccons02");
               }
            }
        }

        private decimal? field_Percinccons03;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons03
        {
            get { return this.field_Percinccons03; }
            set{  
                if (!object.Equals(value, this.field_Percinccons03))
                {
                    OnPropertyChanging("Percinccons03");
                    this.field_Percinccons03 = value;
                    OnPropertyChanged("Percinccons03");
               }
            }
        }

        private decimal? field_Percinccons04;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons04
        {
            get { return this.field_Percinccons04; }
            set{  
                if (!object.Equals(value, this.field_Percinccons04))
                {
                    OnPropertyChanging("Percinccons04");
                    this.field_Percinccons04 = value;
                    OnPropertyChanged("Percinccons04");
               }
            }
        }

        private decimal? field_Percinccons05;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons05
        {
            get { return this.field_Percinccons05; }
            set{  
                if (!object.Equals(value, this.field_Percinccons05))
                {
                    OnPropertyChanging("Percinccons05");
                    this.field_Percinccons05 = value;
                    OnPropertyChanged("Percinccons05");
               }
            }
        }

        private decimal? field_Percinccons06;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons06
        {
            get { return this.field_Percinccons06; }
            set{  
                if (!object.Equals(value, this.field_Percinccons06))
                {
                    OnPropertyChanging("Percinccons06");
                    this.field_Percinccons06 = value;
                    OnPropertyChanged("Percinccons06");
               }
            }
        }

        private decimal? field_Percinccons07;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons07
        {
            get { return this.field_Percinccons07; }
            set{  
                if (!object.Equals(value, this.field_Percinccons07))
                {
                    OnPropertyChanging("Percinccons07");
                    this.field_Percinccons07 = value;
                    OnPropertyChanged("Percinccons07");
               }
            }
        }

        private decimal? field_Percinccons08;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons08
        {
            get { return this.field_Percinccons08; }
            set{  
                if (!object.Equals(value, this.field_Percinccons08))
                {
                    OnPropertyChanging("Percinccons08");
                    this.field_Percinccons08 = value;
                    OnPropertyChanged("Percinccons08");
               }
            }
        }

        private decimal? field_Percinccons09;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons09
        {
            get { return this.field_Percinccons09; }
            set{  
                if (!object.Equals(value, this.field_Percinccons09))
                {
                    OnPropertyChanging("Percinccons09");
                    this.field_Percinccons09 = value;
                    OnPropertyChanged("Percinccons09");
               }
            }
        }

        private decimal? field_Percinccons10;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons10
        {
            get { return this.field_Percinccons10; }
            set{  
                if (!object.Equals(value, this.field_Percinccons10))
                {
                    OnPropertyChanging("Percinccons10");
                    this.field_Percinccons10 = value;
                    OnPropertyChanged("Percinccons10");
               }
            }
        }

        private decimal? field_Percinccons11;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons11
        {
            get { return this.field_Percinccons11; }
            set{  
                if (!object.Equals(value, this.field_Percinccons11))
                {
                    OnPropertyChanging("Percinccons11");
                    this.field_Percinccons11 = value;
                    OnPropertyChanged("Percinccons11");
               }
            }
        }

        private decimal? field_Percinccons12;
        [DataMember,WellFormedNumber(5, 2)]
        public decimal? Percinccons12
        {
            get { return this.field_Percinccons12; }
            set{  
                if (!object.Equals(value, this.field_Percinccons12))
                {
                    OnPropertyChanging("Percinccons12");
                    this.field_Percinccons12 = value;
                    OnPropertyChanged("Percinccons12");
               }
            }
        }

        /// <summary>
        /// Percvarcons, Percvartempo, Tempofixprod and Tempovarprod share WellFormedNumber(7, 4).
        /// Like the other nullable decimals, they notify on any change, including a change to or
        /// from null.
        /// </summary>
        private decimal? field_Percvarcons;
        [DataMember,WellFormedNumber(7, 4)]
        public decimal? Percvarcons
        {
            get { return this.field_Percvarcons; }
            set{  
                if (!object.Equals(value, this.field_Percvarcons))
                {
                    OnPropertyChanging("Percvarcons");
                    this.field_Percvarcons = value;
                    OnPropertyChanged("Percvarcons");
               }
            }
        }

        private decimal? field_Percvartempo;
        [DataMember,WellFormedNumber(7, 4)]
        public decimal? Percvartempo
        {
            get { return this.field_Percvartempo; }
            set{  
                if (!object.Equals(value, this.field_Percvartempo))
                {
                    OnPropertyChanging("Percvartempo");
                    this.field_Percvartempo = value;
                    OnPropertyChanged("Percvartempo");
               }
            }
        }

        private decimal? field_Qtastanprod;
        [DataMember,WellFormedNumber(14, 3)]
        public decimal? Qtastanprod
        {
            get { return this.field_Qtastanprod; }
            set{  
                if (!object.Equals(value, this.field_Qtastanprod))
                {
                    OnPropertyChanging("Qtastanprod");
                    this.field_Qtastanprod = value;
                    OnPropertyChanged("Qtastanprod");
               }
            }
        }

        /// <summary>
        /// Scortamax and Scortamin are Mandatory, non-nullable decimals. A new entity therefore
        /// starts with both at 0m.
        /// </summary>
        private decimal field_Scortamax;
        [DataMember,WellFormedNumber(14, 3),Mandatory]
        public decimal Scortamax
        {
            get { return this.field_Scortamax; }
            set{  
                if (!object.Equals(value, this.field_Scortamax))
                {
                    OnPropertyChanging("Scortamax");
                    this.field_Scortamax = value;
                    OnPropertyChanged("Scortamax");
               }
            }
        }

        private decimal field_Scortamin;
        [DataMember,WellFormedNumber(14, 3),Mandatory]
        public decimal Scortamin
        {
            get { return this.field_Scortamin; }
            set{  
                if (!object.Equals(value, this.field_Scortamin))
                {
                    OnPropertyChanging("Scortamin");
                    this.field_Scortamin = value;
                    OnPropertyChanged("Scortamin");
               }
            }
        }

        private decimal? field_Scortasicur;
        [DataMember,WellFormedNumber(14, 3)]
        public decimal? Scortasicur
        {
            get { return this.field_Scortasicur; }
            set{  
                if (!object.Equals(value, this.field_Scortasicur))
                {
                    OnPropertyChanging("Scortasicur");
                    this.field_Scortasicur = value;
                    OnPropertyChanged("Scortasicur");
               }
            }
        }

        private decimal? field_Tempofixprod;
        [DataMember,WellFormedNumber(7, 4)]
        public decimal? Tempofixprod
        {
            get { return this.field_Tempofixprod; }
            set{  
                if (!object.Equals(value, this.field_Tempofixprod))
                {
                    OnPropertyChanging("Tempofixprod");
                    this.field_Tempofixprod = value;
                    OnPropertyChanged("Tempofixprod");
               }
            }
        }

        private decimal? field_Tempovarprod;
        [DataMember,WellFormedNumber(7, 4)]
        public decimal? Tempovarprod
        {
            get { return this.field_Tempovarprod; }
            set{  
                if (!object.Equals(value, this.field_Tempovarprod))
                {
                    OnPropertyChanging("Tempovarprod");
                    this.field_Tempovarprod = value;
                    OnPropertyChanged("Tempovarprod");
               }
            }
        }

        #region Constructors
        /// <summary>
        /// Runs once, before the type is first used. Registering the provider lets
        /// TypeDescriptor-based code see the attributes declared on DatoScorteMG_Validations as if
        /// they were declared on this class.
        /// </summary>
        static DatoScorteMG()
		{
			TypeDescriptor.AddProviderTransparent(
					new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DatoScorteMG), typeof(DatoScorteMG_Validations)), typeof(DatoScorteMG));
		}

        /// <summary>
        /// Leaves every field at its default: null strings and parent, 0 for bytes and decimals,
        /// and null for nullable decimals.
        /// </summary>
        public DatoScorteMG()
        {
        }
        #endregion


        #region IEntityKey Members
        /// <summary>
        /// Casts the key held by the base entity. Both CreateKey overloads here produce a
        /// DatoScorteMGKey; a key of any other type would make this cast throw.
        /// </summary>
        public DatoScorteMGKey CurrentKey
        {
            get
            {
                return (DatoScorteMGKey)((IEntityWithKey)this).CurrentKey;
            }
        }
        #endregion


        #region System.Object Members
        /// <summary>
        /// Equality is identity by key. The four key parts must match, and they are read through
        /// the getters, so an attached entity compares by its parent's values.
        /// </summary>
        public override bool Equals(object obj)
        {
            // obj is cast only after the base comparison succeeds. An obj of another type that
            // reached the cast would throw InvalidCastException.
            if (!base.Equals(obj))
                return false;

            var other = (DatoScorteMG)obj;
            // Non-key properties such as Scortamin are not compared. Two instances with the same
            // key but different stock figures are therefore equal.
            if (!object.Equals(this.CodArtMg66, other.CodArtMg66)) return false;
			if (!object.Equals(this.CodDepMg58, other.CodDepMg58)) return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)) return false;
			
            // Check supplied by the base class, run after the key parts. A false result here
            // overrides matching keys.
            if (!this.CustomEqualityEvaluationForAddedItems(other))
                return false;

            // If the runtime type also implements ICanExtendEntityEquals<DatoScorteMG>, its
            // ExtendEquals decides the final result; otherwise matching keys are enough.
            var extendable = this as ICanExtendEntityEquals<DatoScorteMG>;
            if (extendable == null)
                return true;
            return extendable.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // XOR of the four key-part hashes, with 0 for a null string; DittaCg18 is a decimal
            // and is always hashed. The same getters feed Equals, so equal keys give equal hashes.
            // Example: with CodArtMg66 and OpzioneMg5e both null, the result reduces to
            // hash(CodDepMg58) ^ hash(DittaCg18).
            int hashCode = (this.CodArtMg66 != null ? this.CodArtMg66.GetHashCode() : 0) ^ (this.CodDepMg58 != null ? this.CodDepMg58.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode() ^ (this.OpzioneMg5e != null ? this.OpzioneMg5e.GetHashCode() : 0);
            // When the extension hook is present, its hash is XORed in, so the hash follows the
            // same extended rule as Equals.
            var extendable = this as ICanExtendEntityEquals<DatoScorteMG>;
            if (extendable == null)
                return hashCode;
            else
                return hashCode ^ extendable.ExtendGetHashCode();
        }

        /// <summary>
        /// Casting to object avoids calling this operator recursively. null == null is true, null
        /// == entity is false, and otherwise Equals decides.
        /// </summary>
        public static bool operator ==(DatoScorteMG obj, DatoScorteMG other)
        {
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        /// <summary>
        /// Defined through ==, so the two operators always give opposite results.
        /// </summary>
        public static bool operator !=(DatoScorteMG obj, DatoScorteMG other)
        {
            return !(obj == other);
        }
        #endregion


        #region IEntityWithKey Members
        /// <summary>
        /// Builds a key with the parameterless constructor, which passes no owner entity to the
        /// base key.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new DatoScorteMGKey();
        }

        /// <summary>
        /// Casts to DatoScorteMG, so passing any other IEntity throws InvalidCastException. The
        /// resulting key is bound to that entity through the base constructor.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new DatoScorteMGKey((DatoScorteMG)currentEntity);
        }
        #endregion

        #region IEntityWithTypedKey<DatoScorteMGKey> Members

        /// <summary>
        /// Composite key made of article, depot, company and option. Each part reads from
        /// EntityOwner when one is set and from its own field otherwise. Writes go to the local
        /// field first and then, if there is an owner, to the owner.
        /// </summary>
        [DataContract(IsReference = true)]
        public class DatoScorteMGKey : BaseKey
        {
            #region Constructors
            public DatoScorteMGKey()
                : base()
            {
            }

            public DatoScorteMGKey(DatoScorteMG currentEntity)
                : base(currentEntity)
            {
            }
            #endregion


            #region Public Properties
			private string _CodArtMg66;
            [DataMember]
			public  string CodArtMg66
			{
				get
				{
					// With an owner, the value reflects the owner's getter, which returns the
					// parent's article code when the owner has a parent.
					if (this.EntityOwner != null)
					{
						return ((DatoScorteMG)this.EntityOwner).CodArtMg66;
					}
					else
						return this._CodArtMg66;
				}
				set
				{
					// The local copy is always written, even when an owner exists, so _CodArtMg66
					// holds the last value assigned through the key.
					_CodArtMg66 = value;

					// Reaches the owner's private setter. With a parent whose CodiceArticoloMG is
					// "X", setting "Y" here stores "Y" in both fields, yet both getters still
					// return "X".
					if (this.EntityOwner != null)
					{
						((DatoScorteMG)this.EntityOwner).CodArtMg66 = value;
					}
				}
			}

			private string _CodDepMg58;
			[DataMember]
			public  string CodDepMg58
			{
				get
				{
					// Reads the owner's depot code, which the DepositoMG setter keeps equal to the
					// depot's CodDep.
					if (this.EntityOwner != null)
					{
						return ((DatoScorteMG)this.EntityOwner).CodDepMg58;
					}
					else
						return this._CodDepMg58;
				}
				set
				{
					_CodDepMg58 = value;

					// Goes through the owner's internal setter, which notifies on change but does
					// not touch DepositoMG. After this write, the code and the navigation property
					// can differ.
					if (this.EntityOwner != null)
					{
						((DatoScorteMG)this.EntityOwner).CodDepMg58 = value;
					}
				}
			}

			private decimal _DittaCg18;
			[DataMember]
			public  decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
					{
						// Through the owner, this returns the parent's Ditta while a parent is
						// attached.
						return ((DatoScorteMG)this.EntityOwner).DittaCg18;
					}
					else
						return this._DittaCg18;
				}
				set
				{
					_DittaCg18 = value;

					// Same write-back as CodArtMg66. When the owner's field already holds the
					// value, the call ends in the owner's silent branch.
					if (this.EntityOwner != null)
					{
						((DatoScorteMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}

			private string _OpzioneMg5e;
			[DataMember]
			public  string OpzioneMg5e
			{
				get
				{
					if (this.EntityOwner != null)
					{
						// Delegates to the owner, which prefers the parent's OpzioneMg5e.
						return ((DatoScorteMG)this.EntityOwner).OpzioneMg5e;
					}
					else
						return this._OpzioneMg5e;
				}
				set
				{
					_OpzioneMg5e = value;

					// The owner's setter updates the key again only when the owner is detached and
					// the value differs, so this write-back cannot loop.
					if (this.EntityOwner != null)
					{
						((DatoScorteMG)this.EntityOwner).OpzioneMg5e = value;
					}
				}
			}

			#endregion
        }

        #endregion
        #region IEntityWithParent Members

        /// <summary>
        /// The owning article, held in the base entity's ParentEntity. The getter returns null when
        /// that entity is not an ArticoloMG.
        /// </summary>
        [DataMember]
        public ArticoloMG Parent
        {
            get { return ((IEntity)this).ParentEntity as ArticoloMG; }
            internal set
            {
                // Assigning the same parent again does nothing: no events and no new snapshot of
                // the key parts.
                if (!object.Equals(value, ((IEntity)this).ParentEntity)) 
                {
                    this.OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    // When the value is null, the copied fields keep the previous parent's values,
                    // so the getters switch from live parent reads to those copies.
                    if (value != null)
                    {
                        // These reads use Parent, which already returns the new value. The three
                        // assignments hit the silent branch of each setter, so the fields take a
                        // snapshot without events or key updates. Moving them before the
                        // ParentEntity assignment would read the old parent.
                        CodArtMg66 = (string)Parent.GetPropertyValue("CodiceArticoloMG");
						DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
						OpzioneMg5e = (string)Parent.GetPropertyValue("OpzioneMg5e");
                    }
                    this.OnPropertyChanged("Parent");
               }
            }
        }
        #endregion


        #region Navigation Properties
        /// <summary>
        /// Depot navigation reference. Its setter derives the CodDepMg58 key part from it.
        /// </summary>
        DepositoMG _DepositoMG;
        [DataMember, ExternalRelation, Mandatory]
        public DepositoMG DepositoMG
        {
            get { return _DepositoMG; }
            set
            {
                if (!object.Equals(value, _DepositoMG))
                {
                    OnPropertyChanging("DepositoMG");
                    // _DepositoMG is assigned before the key part is derived, because the next
                    // step reads it back through the property getter.
                    _DepositoMG = value;
                    if (value != null)
                    {
                        // Events nest: listeners see DepositoMG changing, then CodDepMg58 changing
                        // and changed, then DepositoMG changed. The cast to string throws if
                        // CodDep holds another type.
                        this.CodDepMg58 = (string)this.DepositoMG.GetPropertyValue("CodDep");
                    }
                    else
                    {
                        // Clearing the depot also clears the key part, so CodDepMg58 then hashes
                        // as 0 and matches only other null depot codes.
                        this.CodDepMg58 = null;
                    }
                    OnPropertyChanged("DepositoMG");
                }
            }
        }
        /// <summary>
        /// Passes the depot key to the base LoadExternal under the name "DepositoMG", the same
        /// string as Informations.DepositoMG.
        /// </summary>
        public void SetExternal_DepositoMG_FromKey(DepositoMG.DepositoMGKey externalKey)
        {
            base.LoadExternal("DepositoMG", externalKey);
        }
        #endregion
    }

}
