/*
 * Defines a serializable entity whose seventeen data properties map to the columns listed in
 * DatabaseInformations. Each data property keeps its value in a private field and, only when the
 * value really changes, calls OnPropertyChanging before the store and OnPropertyChanged after it,
 * passing the property's own name. Identity rests on IdragrFw8h alone: Equals, GetHashCode and the
 * nested key class all read it, and the key reads and writes its EntityOwner's IdragrFw8h whenever
 * one is set. Validation attributes come both inline and from the associated validations type
 * registered in the static constructor.
 */
using System;
using System.Diagnostics;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.FW_TabelleModulo {
	/// <summary>
	/// IsReference = true makes the data contract serializer keep object identity, so an instance
	/// reached twice in one graph is written once and then referenced; MetadataType names the class
	/// whose member attributes join the validation rules declared inline here.
	/// </summary>
	[DataContract(IsReference = true), MetadataType(typeof(MessaggioAttivazioneEventoGestionaleFW_Validations))]
    public class MessaggioAttivazioneEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey> {
        /// <summary>
        /// Runs once, before the type is first used, and registers a description provider so that
        /// TypeDescriptor lookups on this type also return the attributes declared on
        /// MessaggioAttivazioneEventoGestionaleFW_Validations, which the MetadataType attribute
        /// alone does not expose to TypeDescriptor.
        /// </summary>
        static MessaggioAttivazioneEventoGestionaleFW() {
    		TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(MessaggioAttivazioneEventoGestionaleFW), typeof(MessaggioAttivazioneEventoGestionaleFW_Validations)), typeof(MessaggioAttivazioneEventoGestionaleFW));
        }

        /// <summary>
        /// Leaves every field at its default: strings and nullable numbers null, the other numbers
        /// zero, so Mandatory strings such as Descrgruppo stay null until assigned.
        /// </summary>
        public MessaggioAttivazioneEventoGestionaleFW() {
        }

		#region Properties

		private string _args;
		/// <summary>
		/// Elenco dei parametri da passare alla dll del messaggio gestionale
		/// </summary>
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(4000)]
        public string Args {
        	get { return this._args; }
            set {
                // object.Equals compares by value here, strings included, and treats two nulls as
                // equal, so assigning the current value, or null over null, skips both
                // notifications; the name passed matches the Informations constant for the
                // property.
                if(!object.Equals(value, this._args)) {
                	this.OnPropertyChanging("Args");
            		this._args = value;
                    this.OnPropertyChanged("Args");
                }
            }
        }
		private string _descrgruppo;
		/// <summary>
		/// Il gruppo di sicurezza a cui mandare l'avviso
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(10)]
        public string Descrgruppo {
        	get { return this._descrgruppo; }
            set {
                if(!object.Equals(value, this._descrgruppo)) {
                	this.OnPropertyChanging("Descrgruppo");
            		this._descrgruppo = value;
                    this.OnPropertyChanged("Descrgruppo");
                }
            }
        }
		private string _descrutente;
		/// <summary>
		/// Il nome utente di sicurezza a cui mandare l'avviso
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(64)]
        public string Descrutente {
        	get { return this._descrutente; }
            set {
                if(!object.Equals(value, this._descrutente)) {
                	this.OnPropertyChanging("Descrutente");
            		this._descrutente = value;
                    this.OnPropertyChanged("Descrutente");
                }
            }
        }
		/// <summary>
		/// Nullable, so null means no value and differs from 0; the setter's compare handles null,
		/// and setting null over null raises nothing.
		/// </summary>
		private System.Nullable<decimal> _dittaCg18;
		[DataMember, WellFormedNumber(5, 0)]
        public System.Nullable<decimal> DittaCg18 {
        	get { return this._dittaCg18; }
            set {
                if(!object.Equals(value, this._dittaCg18)) {
                	this.OnPropertyChanging("DittaCg18");
            		this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }
		private string _email;
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(128)]
        public string Email {
        	get { return this._email; }
            set {
                if(!object.Equals(value, this._email)) {
                	this.OnPropertyChanging("Email");
            		this._email = value;
                    this.OnPropertyChanged("Email");
                }
            }
        }
		/// <summary>
		/// Declared as byte while FlgAttivo below is int, although both carry the Flag rule;
		/// copying FlgAttivo into FlgAggr needs an explicit cast from int to byte.
		/// </summary>
		private byte _flgAggr;
		/// <summary>
		/// Se vero, i messaggi uguali, in questa tabella o in Alyante_System_log, vengono aggregati su di un unico item
		/// </summary>
		[DataMember, Mandatory, SolraDex.AlyCE.DomainModel.Validations.Flag]
        public byte FlgAggr {
        	get { return this._flgAggr; }
            set {
                if(!object.Equals(value, this._flgAggr)) {
                	this.OnPropertyChanging("FlgAggr");
            		this._flgAggr = value;
                    this.OnPropertyChanged("FlgAggr");
                }
            }
        }
		private int _flgAttivo;
		/// <summary>
		/// Se 0 il messaggio  non attivo se 1 il messaggio  attivo
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.Flag]
        public int FlgAttivo {
        	get { return this._flgAttivo; }
            set {
                if(!object.Equals(value, this._flgAttivo)) {
                	this.OnPropertyChanging("FlgAttivo");
            		this._flgAttivo = value;
                    this.OnPropertyChanged("FlgAttivo");
                }
            }
        }
		private string _gruppo;
		/// <summary>
		/// Serve a raggruppare i messaggi anche come visibilita lato UI es: FW204159, Piattaforma ecc
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(10)]
        public string Gruppo {
        	get { return this._gruppo; }
            set {
                if(!object.Equals(value, this._gruppo)) {
                	this.OnPropertyChanging("Gruppo");
            		this._gruppo = value;
                    this.OnPropertyChanged("Gruppo");
                }
            }
        }
		/// <summary>
		/// Optional, unlike IdragrFw8h: a null here compares equal only to null and never to 0.
		/// </summary>
		private System.Nullable<int> _idparamFw8v;
		[DataMember, WellFormedNumber(10, 0)]
        public System.Nullable<int> IdparamFw8v {
        	get { return this._idparamFw8v; }
            set {
                if(!object.Equals(value, this._idparamFw8v)) {
                	this.OnPropertyChanging("IdparamFw8v");
            		this._idparamFw8v = value;
                    this.OnPropertyChanged("IdparamFw8v");
                }
            }
        }
		/// <summary>
		/// The identity property: Equals, GetHashCode and the nested key all read it, so changing
		/// it changes which instances compare equal and the hash this instance reports.
		/// </summary>
		private int _idragrFw8h;
		[DataMember, Mandatory, WellFormedNumber(10, 0)]
        public int IdragrFw8h {
        	get { return this._idragrFw8h; }
            set {
                if(!object.Equals(value, this._idragrFw8h)) {
                	this.OnPropertyChanging("IdragrFw8h");
            		this._idragrFw8h = value;
                    this.OnPropertyChanged("IdragrFw8h");
                }
            }
        }
		/// <summary>
		/// Only Mandatory is declared inline, with no range attribute, so any byte from 0 to 255
		/// passes the inline rules.
		/// </summary>
		private byte _indAzione;
		[DataMember, Mandatory]
        public byte IndAzione {
        	get { return this._indAzione; }
            set {
                if(!object.Equals(value, this._indAzione)) {
                	this.OnPropertyChanging("IndAzione");
            		this._indAzione = value;
                    this.OnPropertyChanged("IndAzione");
                }
            }
        }
		private byte _indPrior;
		[DataMember, Mandatory]
        public byte IndPrior {
        	get { return this._indPrior; }
            set {
                if(!object.Equals(value, this._indPrior)) {
                	this.OnPropertyChanging("IndPrior");
            		this._indPrior = value;
                    this.OnPropertyChanged("IndPrior");
                }
            }
        }
		private byte _indTipodest;
		/// <summary>
		/// Il tipo di destinatario, utente / gruppo. 0 gruppo, 1 utente
		/// </summary>
		[DataMember, Mandatory]
        public byte IndTipodest {
        	get { return this._indTipodest; }
            set {
                if(!object.Equals(value, this._indTipodest)) {
                	this.OnPropertyChanging("IndTipodest");
            		this._indTipodest = value;
                    this.OnPropertyChanged("IndTipodest");
                }
            }
        }
		private string _intestaz;
		/// <summary>
		/// Occhio a non sovrascriverla con sp di aggiornamento. Ci sono messaggi che la leggono solo per avere info aggiuntive sul messaggio e parlare con il cliente.Es: Potr br mettere i riferimenti ai ticket.
		/// </summary>
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(200)]
        public string Intestaz {
        	get { return this._intestaz; }
            set {
                if(!object.Equals(value, this._intestaz)) {
                	this.OnPropertyChanging("Intestaz");
            		this._intestaz = value;
                    this.OnPropertyChanged("Intestaz");
                }
            }
        }
		private string _msgdest;
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(1000)]
        public string Msgdest {
        	get { return this._msgdest; }
            set {
                if(!object.Equals(value, this._msgdest)) {
                	this.OnPropertyChanging("Msgdest");
            		this._msgdest = value;
                    this.OnPropertyChanged("Msgdest");
                }
            }
        }
		private string _oggetto;
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(100)]
        public string Oggetto {
        	get { return this._oggetto; }
            set {
                if(!object.Equals(value, this._oggetto)) {
                	this.OnPropertyChanging("Oggetto");
            		this._oggetto = value;
                    this.OnPropertyChanged("Oggetto");
                }
            }
        }
		private string _utente;
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(50)]
        public string Utente {
        	get { return this._utente; }
            set {
                if(!object.Equals(value, this._utente)) {
                	this.OnPropertyChanging("Utente");
            		this._utente = value;
                    this.OnPropertyChanged("Utente");
                }
            }
        }
		/// <summary>Current instance key</summary>
		public MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey CurrentKey { 
			// Casts the key returned by the base IEntityWithKey.CurrentKey to the typed key; a key
			// of another type makes the cast throw InvalidCastException.
			get { return (MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey)((IEntityWithKey)this).CurrentKey; } 
		}
		#endregion
		#region Relationships
		#endregion

        #region Overridden methods
        /// <summary>
        /// Equality is checked in stages and stops at the first failure: the base check, then
        /// IdragrFw8h, then the base check on added items, then an optional extension.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {
                return false;
            }
            MessaggioAttivazioneEventoGestionaleFW other = (MessaggioAttivazioneEventoGestionaleFW)obj;
            // object.Equals boxes both ints, so this is a plain value compare: 7 and 7 pass, 7 and
            // 8 return false.
            if (!object.Equals(this.IdragrFw8h, other.IdragrFw8h)) { return false; }
            if (!base.CustomEqualityEvaluationForAddedItems(other)) { return false; }
            // The as cast yields null unless this instance implements ICanExtendEntityEquals for
            // its own type; when it does, ExtendEquals has the last word and its result is
            // returned as is.
            ICanExtendEntityEquals<MessaggioAttivazioneEventoGestionaleFW> ethis = this as ICanExtendEntityEquals<MessaggioAttivazioneEventoGestionaleFW>;
            if (ethis != null)
            {
                return ethis.ExtendEquals(other);
            }
            return true;
        }

        public override int GetHashCode()
        {
            // For an int the hash is the value itself, so IdragrFw8h 42 gives 42, and an extension
            // hash of 7 turns that into 42 ^ 7 = 45; the same extension test as in Equals keeps
            // the two methods in step.
            int thisCode = this.IdragrFw8h.GetHashCode();
            ICanExtendEntityEquals<MessaggioAttivazioneEventoGestionaleFW> ethis = this as ICanExtendEntityEquals<MessaggioAttivazioneEventoGestionaleFW>;
            if (ethis != null)
            {
                return thisCode ^ ethis.ExtendGetHashCode();
            }
            return thisCode;
        }

        public static bool operator ==(MessaggioAttivazioneEventoGestionaleFW obj, MessaggioAttivazioneEventoGestionaleFW other)
        {
            // ReferenceEquals is used because == here would call this operator again; two nulls
            // are equal, a null and a non-null are not.
            if (ReferenceEquals(obj, null))
                return ReferenceEquals(other, null);
            // With a non-null left side the work goes to the overridden Equals, so == and Equals
            // agree.
            return obj.Equals(other);
        }

        public static bool operator !=(MessaggioAttivazioneEventoGestionaleFW obj, MessaggioAttivazioneEventoGestionaleFW other)
        {
            // Defined as the negation of ==, so the null rules above hold here too.
            return !(obj == other);
        }
        #endregion

        #region IEntityWithKey Members
        /// <summary>
        /// Builds a key with the parameterless constructor; while its EntityOwner is null, its
        /// IdragrFw8h comes from its own field, which starts at 0.
        /// </summary>
        public override IEntityKey CreateKey() {
            return new MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity) {
           	// Passes the entity to the BaseKey constructor; the cast throws InvalidCastException
           	// if currentEntity is another entity type.
           	return new MessaggioAttivazioneEventoGestionaleFW.MessaggioAttivazioneEventoGestionaleFWKey((MessaggioAttivazioneEventoGestionaleFW)currentEntity);
        }
        #endregion


		/// <summary>
		/// A key made of IdragrFw8h alone, the same field that Equals compares.
		/// </summary>
		[DataContract(IsReference = true)]
        public class MessaggioAttivazioneEventoGestionaleFWKey : BaseKey {
        	public MessaggioAttivazioneEventoGestionaleFWKey() { }
        	public MessaggioAttivazioneEventoGestionaleFWKey(MessaggioAttivazioneEventoGestionaleFW currentEntity) : base(currentEntity) { }
			private int _idragrFw8h;
			[DataMember]
            public int IdragrFw8h {
				[DebuggerStepThrough]
				get {
					// With an owner set, the key reads the owner's live IdragrFw8h and ignores its
					// own field, so changes made on the entity show through the key.
					if(this.EntityOwner != null) {
						return ((MessaggioAttivazioneEventoGestionaleFW)this.EntityOwner).IdragrFw8h;
					}
					return this._idragrFw8h;
				}
				[DebuggerStepThrough]
            	set { 
					// Writes its own field first and then the owner's property, so both hold the
					// new value: with an owner holding 5, setting 9 leaves the field at 9, the
					// owner at 9 and the getter returning 9, and the owner's setter notifies
					// because 9 differs from 5.
					this._idragrFw8h = value; 
					if(this.EntityOwner != null) { 
            			((MessaggioAttivazioneEventoGestionaleFW)this.EntityOwner).IdragrFw8h = value;
					}
				}
            }
        }

        #region DatabaseInformations and Informations

    	public static partial class DatabaseInformations {
    		/// <summary>
    		/// Database object name for this entity; the column names that follow carry different
    		/// prefixes, FW8L_, FW8H_ or none, so each must be kept exactly as written.
    		/// </summary>
    		public const string TableName = "VFW8I_MONLOGATT";
    		public const string Args = "FW8L_ARGS";
    		public const string Descrgruppo = "DESCRGRUPPO";
    		public const string Descrutente = "DESCRUTENTE";
    		public const string DittaCg18 = "FW8H_DITTA_CG18";
    		public const string Email = "EMAIL";
    		public const string FlgAggr = "FLGAGGR";
    		public const string FlgAttivo = "FLGATTIVO";
    		public const string Gruppo = "GRUPPO";
    		public const string IdparamFw8v = "FW8L_IDPARAM_FW8V";
    		public const string IdragrFw8h = "FW8L_IDRAGR_FW8H";
    		public const string IndAzione = "INDAZIONE";
    		public const string IndPrior = "INDPRIOR";
    		public const string IndTipodest = "FW8L_INDTIPODEST";
    		public const string Intestaz = "INTESTAZ";
    		public const string Msgdest = "MSGDEST";
    		public const string Oggetto = "OGGETTO";
    		public const string Utente = "UTENTE";
    	}

    	public static partial class Informations {
    		/// <summary>
    		/// Entity and set names, followed by one constant per data property, each equal to the
    		/// property's name, so they match the strings passed to OnPropertyChanging and
    		/// OnPropertyChanged.
    		/// </summary>
    		public const string EntityName = "MessaggioAttivazioneEventoGestionaleFW";
    		public const string EntitySetName = "MessaggioAttivazioneEventoGestionaleFWSet";
    		public const string Args = "Args";
    		public const string Descrgruppo = "Descrgruppo";
    		public const string Descrutente = "Descrutente";
    		public const string DittaCg18 = "DittaCg18";
    		public const string Email = "Email";
    		public const string FlgAggr = "FlgAggr";
    		public const string FlgAttivo = "FlgAttivo";
    		public const string Gruppo = "Gruppo";
    		public const string IdparamFw8v = "IdparamFw8v";
    		public const string IdragrFw8h = "IdragrFw8h";
    		public const string IndAzione = "IndAzione";
    		public const string IndPrior = "IndPrior";
    		public const string IndTipodest = "IndTipodest";
    		public const string Intestaz = "Intestaz";
    		public const string Msgdest = "Msgdest";
    		public const string Oggetto = "Oggetto";
    		public const string Utente = "Utente";
    	}
    	#endregion
	}
}
