/*
 * Defines a serializable entity with six data properties, a child collection EventiNotifiche and a
 * required parent reference AppMobile. Every data property uses a compare-then-notify setter;
 * IdFw7a can be written only inside the class, and the AppMobile setter is what changes it,
 * copying the parent's Id or resetting it to 0. The child collection is assigned in the
 * constructor, recreated on first read if the field is null, and kept registered with the base
 * through AddChildrenCollection and RemoveChildrenCollection. Identity rests on Id, shared by
 * Equals, GetHashCode and the nested key, and two constant classes map properties to columns and
 * names.
 */
using System;
using System.Diagnostics;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.FW_TabelleModulo {
	[DataContract(IsReference = true), MetadataType(typeof(NotificaAppMobileFW_Validations))]
    public class NotificaAppMobileFW : BaseEntity, IEntityWithTypedKey<NotificaAppMobileFW.NotificaAppMobileFWKey> {
        static NotificaAppMobileFW() {
    		TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(NotificaAppMobileFW), typeof(NotificaAppMobileFW_Validations)), typeof(NotificaAppMobileFW));
        }

        public NotificaAppMobileFW() {
            // The set is assigned through the internal setter, so construction already calls
            // OnPropertyChanging, AddChildrenCollection and OnPropertyChanged for EventiNotifiche.
            this.EventiNotifiche = new EventoNotificaAppMobileFWSet(this);
        }

		#region Properties

		private string _codNot;
		/// <summary>
		/// Codice notifica.
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(50)]
        public string CodNot {
        	get { return this._codNot; }
            set {
                if(!object.Equals(value, this._codNot)) {
                	this.OnPropertyChanging("CodNot");
            		this._codNot = value;
                    this.OnPropertyChanged("CodNot");
                }
            }
        }
		private string _descr;
		[DataMember, AlyCE.DomainModel.Validations.MaxTextLength(200)]
        public string Descr {
        	get { return this._descr; }
            set {
                if(!object.Equals(value, this._descr)) {
                	this.OnPropertyChanging("Descr");
            		this._descr = value;
                    this.OnPropertyChanged("Descr");
                }
            }
        }
		private int _id;
		[DataMember, Mandatory, WellFormedNumber(10, 0)]
        public int Id {
        	get { return this._id; }
            set {
                if(!object.Equals(value, this._id)) {
                	this.OnPropertyChanging("Id");
            		this._id = value;
                    this.OnPropertyChanged("Id");
                }
            }
        }
		/// <summary>
		/// Column value for the AppMobile link: internal with a private setter, so outside code can
		/// read it but only this class writes it, and the AppMobile setter keeps it matched to the
		/// parent's Id.
		/// </summary>
		private int _idFw7a;
		[DataMember, Mandatory, WellFormedNumber(10, 0)]
        internal int IdFw7a {
        	get { return this._idFw7a; }
            private set {
                if(!object.Equals(value, this._idFw7a)) {
                	this.OnPropertyChanging("IdFw7a");
            		this._idFw7a = value;
                    this.OnPropertyChanged("IdFw7a");
                }
            }
        }
		private byte _indRequesttype;
		/// <summary>
		/// Indica il tipo di Request message
		/// </summary>
		[DataMember, Mandatory]
        public byte IndRequesttype {
        	get { return this._indRequesttype; }
            set {
                if(!object.Equals(value, this._indRequesttype)) {
                	this.OnPropertyChanging("IndRequesttype");
            		this._indRequesttype = value;
                    this.OnPropertyChanged("IndRequesttype");
                }
            }
        }
		private string _url;
		/// <summary>
		/// URL terminale per notifica
		/// </summary>
		[DataMember, Mandatory, AlyCE.DomainModel.Validations.MaxTextLength(200)]
        public string Url {
        	get { return this._url; }
            set {
                if(!object.Equals(value, this._url)) {
                	this.OnPropertyChanging("Url");
            		this._url = value;
                    this.OnPropertyChanged("Url");
                }
            }
        }
		/// <summary>Current instance key</summary>
		public NotificaAppMobileFW.NotificaAppMobileFWKey CurrentKey { 
			get { return (NotificaAppMobileFW.NotificaAppMobileFWKey)((IEntityWithKey)this).CurrentKey; } 
		}
		#endregion
		#region Relationships
		private EventoNotificaAppMobileFWSet _eventiNotifiche;
		/// <summary>
		/// Set of EventoNotificaAppMobileFW which are related to this instance by 'EventiNotifiche' relation.
		/// The opposite end of this relation is 'NotificaAppMobileCore'
		/// </summary>
		[InternalMultipleRelation, DataMember]
		public EventoNotificaAppMobileFWSet EventiNotifiche {
			[DebuggerStepThrough]
			get {
				// Rebuilds the set on first read when the field is null, which covers instances
				// whose constructor did not run, as when the data contract serializer creates
				// them; the new set is registered through AddChildrenCollection, as in the setter.
				if(this._eventiNotifiche == null) {
			   		this._eventiNotifiche = new EventoNotificaAppMobileFWSet(this);
			   		this.AddChildrenCollection(this._eventiNotifiche);
				}
				return this._eventiNotifiche;
			}
			
			[DebuggerStepThrough]
			internal set {
				if(!object.Equals(value, this._eventiNotifiche)) {
					this.OnPropertyChanging("EventiNotifiche");
					// The old set is removed from the registered children before the new one is
					// added, so replacing the set leaves only the new one registered through this
					// property.
					if(this._eventiNotifiche != null) { 
						this.RemoveChildrenCollection(this._eventiNotifiche);
					}
					this._eventiNotifiche = value;
					this.AddChildrenCollection(this._eventiNotifiche);
					this.OnPropertyChanged("EventiNotifiche");
				}
			}
		}
		
		private AppMobileFW _appMobile;
		/// <summary>
		/// Entity of type AppMobileFW which represents the external end of 'NotificaAppMobileCore' relation.
		/// </summary>
		[ExternalRelation, Mandatory, DataMember]
		public AppMobileFW AppMobile { 
			[DebuggerStepThrough]
			get { return this._appMobile; }
			
			[DebuggerStepThrough]
			set {
				// On a real change the field is stored before IdFw7a is updated, because the next
				// lines read the parent back through the AppMobile property; the IdFw7a
				// notifications fire nested between those of AppMobile.
				if(!object.Equals(value, this._appMobile)) {
				   this.OnPropertyChanging("AppMobile");
				   this._appMobile = value;
                   if(value != null) { 
                       // Reads the parent's Id by name and unboxes it as int, so a parent with Id
                       // 12 sets IdFw7a to 12.
                       this.IdFw7a = (int)this.AppMobile.GetPropertyValue("Id");
                   }
                   else {
                       // Clearing the parent resets IdFw7a to 0 rather than leaving the old Id
                       // behind.
                       this.IdFw7a = 0;// default value
                   }
				   this.OnPropertyChanged("AppMobile");
				}
			}
		}
		
        /// <summary>Loads referenced entity into this instance</summary>
        /// <param name="externalKey">key of the entity to load into 'AppMobile' relation</param>
        public void SetExternal_AppMobile_FromKey(AppMobileFW.AppMobileFWKey externalKey) {
           	// Hands the relation name and key to LoadExternal; the string must match the AppMobile
           	// property name, the same value as Informations.AppMobile.
           	this.LoadExternal("AppMobile", externalKey);
        }
		#endregion

        #region Overridden methods
        /// <summary>
        /// Stops at the first failing stage: the base check, then Id, then the base check on added
        /// items, then ExtendEquals when this instance implements ICanExtendEntityEquals for its
        /// own type.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
            {
                return false;
            }
            NotificaAppMobileFW other = (NotificaAppMobileFW)obj;
            if (!object.Equals(this.Id, other.Id)) { return false; }
            if (!base.CustomEqualityEvaluationForAddedItems(other)) { return false; }
            ICanExtendEntityEquals<NotificaAppMobileFW> ethis = this as ICanExtendEntityEquals<NotificaAppMobileFW>;
            if (ethis != null)
            {
                return ethis.ExtendEquals(other);
            }
            return true;
        }

        public override int GetHashCode()
        {
            // An Id of 3 hashes to 3, and an extension hash of 5 makes it 3 ^ 5 = 6; without the
            // extension the Id's hash is returned alone.
            int thisCode = this.Id.GetHashCode();
            ICanExtendEntityEquals<NotificaAppMobileFW> ethis = this as ICanExtendEntityEquals<NotificaAppMobileFW>;
            if (ethis != null)
            {
                return thisCode ^ ethis.ExtendGetHashCode();
            }
            return thisCode;
        }

        public static bool operator ==(NotificaAppMobileFW obj, NotificaAppMobileFW other)
        {
            // ReferenceEquals avoids calling this operator again; null equals only null, and a
            // non-null left side defers to Equals.
            if (ReferenceEquals(obj, null))
                return ReferenceEquals(other, null);
            return obj.Equals(other);
        }

        public static bool operator !=(NotificaAppMobileFW obj, NotificaAppMobileFW other)
        {
            return !(obj == other);
        }
        #endregion

        #region IEntityWithKey Members
        public override IEntityKey CreateKey() {
            return new NotificaAppMobileFW.NotificaAppMobileFWKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity) {
           	// The cast throws InvalidCastException when currentEntity is not a
           	// NotificaAppMobileFW.
           	return new NotificaAppMobileFW.NotificaAppMobileFWKey((NotificaAppMobileFW)currentEntity);
        }
        #endregion


		[DataContract(IsReference = true)]
        public class NotificaAppMobileFWKey : BaseKey {
        	public NotificaAppMobileFWKey() { }
        	public NotificaAppMobileFWKey(NotificaAppMobileFW currentEntity) : base(currentEntity) { }
			private int _id;
			[DataMember]
            public int Id {
				[DebuggerStepThrough]
				get {
					// With an owner set, the key reads and writes the owner's Id: setting 4 stores
					// 4 in the key's field and assigns 4 to the owner, whose setter notifies only
					// if its Id was not already 4.
					if(this.EntityOwner != null) {
						return ((NotificaAppMobileFW)this.EntityOwner).Id;
					}
					return this._id;
				}
				[DebuggerStepThrough]
            	set { 
					this._id = value; 
					if(this.EntityOwner != null) { 
            			((NotificaAppMobileFW)this.EntityOwner).Id = value;
					}
				}
            }
        }

        #region DatabaseInformations and Informations

    	public static partial class DatabaseInformations {
    		/// <summary>
    		/// The table and one column per data property, all with the FW7B_ prefix; the two
    		/// relationships have no column here, and the AppMobile link is stored through IdFw7a
    		/// in FW7B_ID_FW7A.
    		/// </summary>
    		public const string TableName = "FW7B_APPNOTIFIES";
    		public const string CodNot = "FW7B_CODNOT";
    		public const string Descr = "FW7B_DESCR";
    		public const string Id = "FW7B_ID";
    		public const string IdFw7a = "FW7B_ID_FW7A";
    		public const string IndRequesttype = "FW7B_INDREQUESTTYPE";
    		public const string Url = "FW7B_URL";
    	}

    	public static partial class Informations {
    		public const string EntityName = "NotificaAppMobileFW";
    		public const string EntitySetName = "NotificaAppMobileFWSet";
    		public const string CodNot = "CodNot";
    		public const string Descr = "Descr";
    		public const string Id = "Id";
    		public const string IdFw7a = "IdFw7a";
    		public const string IndRequesttype = "IndRequesttype";
    		public const string Url = "Url";
    		/// <summary>
    		/// Unlike DatabaseInformations, this list also names the two relationships, and the
    		/// AppMobile value is the relation name that SetExternal_AppMobile_FromKey passes to
    		/// LoadExternal.
    		/// </summary>
    		public const string EventiNotifiche = "EventiNotifiche";
    		public const string AppMobile = "AppMobile";
    	}
    	#endregion
	}
}
