using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.LongOperation;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region Entity


	/// <summary>
	/// FW_Condizioni per attivazione Evento di tipo Gestione
	/// </summary>
	/// <remarks>
	/// Bizualizza l'entità "CondizioneAttivazioneEventoGestionaleFW" nel servizio "FW_TabelleModulo". (Id=FW.FW_FW8TBiz_Tables)<br/>
	/// </remarks>
	[MetadataType(typeof(CondizioneAttivazioneEventoGestionaleFW_Validations))]
    [DataContract(IsReference = true)]
	public class CondizioneAttivazioneEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<CondizioneAttivazioneEventoGestionaleFW.CondizioneAttivazioneEventoGestionaleFWKey>
	{
		/// <summary>
		/// Runs once, before the first instance or static member is used, and registers the
		/// _Validations class as a metadata source. Validation through TypeDescriptor then sees its
		/// attributes as if they were declared on this class.
		/// </summary>
		static CondizioneAttivazioneEventoGestionaleFW()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CondizioneAttivazioneEventoGestionaleFW), typeof(CondizioneAttivazioneEventoGestionaleFW_Validations)), typeof(CondizioneAttivazioneEventoGestionaleFW));
		}
    public CondizioneAttivazioneEventoGestionaleFW() {}
        private string _argconfr;
        private string _argomento;
        private int _id;
        private int _idFw8h;
        private byte? _indAndor;
        private byte _indOperatore;
        private byte _indTipoconfr;
        private byte _prog;
        private string _valconfr;
		#region Entity properties
        [DataMember]
        [MaxTextLength(15)]
        public string Argconfr
				{
            get
            {
                return _argconfr;
            }
            set
            {
                // Object.Equals copes with null on either side; assigning the current value raises
                // no change events.
                if (!Object.Equals(value, _argconfr))
					{
                    // Changing fires before the write and Changed after it, so listeners can read
                    // the old value in the first and the new one in the second.
                    OnPropertyChanging("Argconfr");
                    _argconfr = value;
                    OnPropertyChanged("Argconfr");                    
                }
            }
        }
				
			[Mandatory]
			[DataMember]
			[MaxTextLength(15)]
        public string Argomento
				{
            get
            {
                return _argomento;
            }
            set
            {
                if (!Object.Equals(value, _argomento))
					{
                    OnPropertyChanging("Argomento");
                    _argomento = value;
                    OnPropertyChanged("Argomento");                    
                }
            }
        }
				
			[DataMember]
			[Mandatory]
			[WellFormedNumber(10, 0)]
        public int Id
				{
            get
            {
                return _id;
            }
            set
            {
                if (!Object.Equals(value, _id))
					{
                    OnPropertyChanging("Id");
                    _id = value;
                    OnPropertyChanged("Id");                    
                }
            }
        }
				
			[DataMember]
        [Mandatory]
        [WellFormedNumber(10, 0)]
				public int IdFw8h
				{
            get
            {
				// While a parent is attached, the parent's Id wins and the backing field is
				// ignored, so this foreign key cannot differ from the parent's Id.
				if (Parent != null)
				{
					return (int)Parent.GetPropertyValue("Id");
				}
				else
				{
					return _idFw8h;
				}
			}
			set 
            {
				// With a parent attached, the field is written without notifications, since the
				// getter keeps reporting the parent's Id and nothing visible changes. The field
				// still keeps the value for when the parent is removed.
				if (!Object.Equals(value, _idFw8h) && Parent == null)
				{
					OnPropertyChanging("IdFw8h");
					_idFw8h = value;
					OnPropertyChanged("IdFw8h");
				}
				else
				{
					_idFw8h = value;
				}
			}
        }
				
			[DataMember]
        public byte? IndAndor
				{
            get
            {
                return _indAndor;
            }
            set
            {
                if (!Object.Equals(value, _indAndor))
					{
                    OnPropertyChanging("IndAndor");
                    _indAndor = value;
                    OnPropertyChanged("IndAndor");                    
                }
            }
        }
				
			[DataMember]
			[Mandatory]
        public byte IndOperatore
				{
            get
            {
                return _indOperatore;
            }
            set
            {
                if (!Object.Equals(value, _indOperatore))
					{
                    OnPropertyChanging("IndOperatore");
                    _indOperatore = value;
                    OnPropertyChanged("IndOperatore");                    
                }
            }
        }
				
			[DataMember]
			[Mandatory]
        public byte IndTipoconfr
				{
            get
            {
                return _indTipoconfr;
            }
            set
            {
                if (!Object.Equals(value, _indTipoconfr))
					{
                    OnPropertyChanging("IndTipoconfr");
                    _indTipoconfr = value;
                    OnPropertyChanged("IndTipoconfr");                    
                }
            }
        }
				
			[DataMember]
			[Mandatory]
        public byte Prog
				{
            get
            {
                return _prog;
            }
            set
            {
                if (!Object.Equals(value, _prog))
					{
                    OnPropertyChanging("Prog");
                    _prog = value;
                    OnPropertyChanged("Prog");                    
                }
            }
        }
				
			[DataMember]
			[MaxTextLength(50)]
        public string Valconfr
				{
            get
            {
                return _valconfr;
            }
            set
            {
                if (!Object.Equals(value, _valconfr))
					{
                    OnPropertyChanging("Valconfr");
                    _valconfr = value;
                    OnPropertyChanged("Valconfr");                    
                }
            }
        }
				#endregion Entity properties
		/// <summary>
		/// Chiave corrente
		/// </summary>
		public new CondizioneAttivazioneEventoGestionaleFWKey CurrentKey
		{
			// This is the typed view of the base key; the cast throws InvalidCastException if the
			// base key is of another type.
			get { return (CondizioneAttivazioneEventoGestionaleFWKey)((IEntityWithKey)this).CurrentKey; }
		}
		/// <summary>
		/// Entità parent
		/// </summary>
		[DataMember]
		public AttivazioneEventoGestionaleFW Parent
		{
			get
			{
				return ((IEntity)this).ParentEntity as AttivazioneEventoGestionaleFW;
			}
			// Only code in this assembly can attach or detach the parent.
			internal set
			{
				if (!Object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// This must follow the ParentEntity assignment, because it reads the new
					// parent back through Parent; the IdFw8h setter then takes its silent branch.
					// Setting Parent to null leaves IdFw8h at the last parent's Id.
					if (value != null)
						IdFw8h = (int)Parent.GetPropertyValue("Id");
					OnPropertyChanged("Parent");
				}
			}
		}
		#region Equality members
		
		/// <summary>
		/// Compare two <see cref="CondizioneAttivazioneEventoGestionaleFW" /> entities.
		/// </summary>
		/// <param name="obj">Object to be compared with current instance</param>
		/// <returns>True if obj is the same instance or have the same keys</returns>
		public override bool Equals(object obj)
		{
			// Anything base.Equals rejects is unequal. The cast below throws InvalidCastException
			// if base.Equals lets an object of another type through.
			if (!base.Equals(obj))
				return false;
			var other = (CondizioneAttivazioneEventoGestionaleFW)obj;
			// Identity rests on Id alone; IdFw8h and the other fields take no part. Conditions
			// with the same Id under different parents compare equal unless an extension adds
			// checks.
			if (!Object.Equals(Id, other.Id))
				return false;
		
			if (!this.CustomEqualityEvaluationForAddedItems(other))
				return false;
		
			// A subclass implementing ICanExtendEntityEquals can add conditions; without it the Id
			// comparison is final.
			var canExtendEquals = this as ICanExtendEntityEquals<CondizioneAttivazioneEventoGestionaleFW>;
			return canExtendEquals == null || canExtendEquals.ExtendEquals(other);
		}
		
		/// <summary>
		/// Gets the hashcode of the current instance.
		/// </summary>
		/// <returns>Hashcode</returns>
		public override int GetHashCode()
		{
			// The hash follows Id, so changing Id on an entity held in a hash-based collection
			// leaves it in the wrong bucket. Equal entities must return the same extended hash for
			// the XOR to stay consistent with Equals.
			var result = Id.GetHashCode();
		
			var canExtendEquals = this as ICanExtendEntityEquals<CondizioneAttivazioneEventoGestionaleFW>;
			return canExtendEquals == null ? result : result ^ canExtendEquals.ExtendGetHashCode();
		}
		/// <summary>
		/// Compare the entity leaving null on the build-in comparison.
		/// </summary>
		/// <param name="obj">Object to compare</param>
		/// <param name="other">Other object to compare</param>
		/// <returns>True if are equal, otherwise false</returns>
		public static bool operator ==(CondizioneAttivazioneEventoGestionaleFW obj, CondizioneAttivazioneEventoGestionaleFW other)
		{
			// ReferenceEquals avoids re-entering this operator. Two nulls are equal, and a null on
			// the right alone reaches Equals with null.
			return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}
		/// <summary>
		/// Compare the entity leaving null on the build-in comparison.
		/// </summary>
		/// <param name="obj">Object to compare</param>
		/// <param name="other">Other object to compare</param>
		/// <returns>True if are different, otherwise false</returns>
		public static bool operator !=(CondizioneAttivazioneEventoGestionaleFW obj, CondizioneAttivazioneEventoGestionaleFW other)
		{
			return !(obj == other);
		}
		#endregion Equality members
		#region Factory methods
		/// <summary>
		/// Create a new empty key.
		/// </summary>
		/// <returns>Empty key.</returns>
		public override IEntityKey CreateKey()
		{
			// The new key has no owner, so its Id comes from its own field until set.
			return new CondizioneAttivazioneEventoGestionaleFWKey();
		}
		/// <summary>
		/// Create a key from an existing entity.
		/// </summary>
		/// <param name="currentEntity">Entity</param>
		/// <returns>Key that identify the <paramref name="currentEntity" />.</returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The entity is passed as owner, so the key reads the entity's Id instead of a copy.
			// The cast throws InvalidCastException for other entity types.
			return new CondizioneAttivazioneEventoGestionaleFWKey((CondizioneAttivazioneEventoGestionaleFW)currentEntity);
		}

		#endregion
    
        #region KeyClass
            /// <summary>
			/// Key inner class.
			/// </summary>
			[DataContract(IsReference = true)]
			public class CondizioneAttivazioneEventoGestionaleFWKey : BaseKey
			{
				#region Constructors

				/// <summary>
				/// Initialize a new instance of the <see cref="CondizioneAttivazioneEventoGestionaleFWKey" /> class.
				/// </summary>
				public CondizioneAttivazioneEventoGestionaleFWKey()
					{
				}
				
				/// <summary>
				/// Initialize a new instance of the <see cref="CondizioneAttivazioneEventoGestionaleFWKey" /> class.
				/// </summary>
				/// <param name="currentEntity">Link to the owner</param>
				public CondizioneAttivazioneEventoGestionaleFWKey(CondizioneAttivazioneEventoGestionaleFW currentEntity)
					: base(currentEntity)
				{
				}
				#endregion Constructors
				private int _id;
				
				[DataMember]
				public int Id
				{
					get
					{
						// A key linked to an entity reads the live Id, so it follows later
						// changes. An unlinked key, such as one from CreateKey(), uses its own
						// field.
						return EntityOwner != null ? ((CondizioneAttivazioneEventoGestionaleFW)EntityOwner).Id : _id;
					}
					set
					{
						// The field is written too, so the value survives without an owner.
						// Writing through the key also fires the owner's change events.
						_id = value;
						if (EntityOwner != null)
							((CondizioneAttivazioneEventoGestionaleFW)EntityOwner).Id = value;
					}
				}
		}
		#endregion KeyClass
		#region Informations
        /// <summary>
				/// Entity informations
				/// </summary>
			public static class Informations
			{
				/// <summary>
				/// Entity name
				/// </summary>
				public const string EntityName = "CondizioneAttivazioneEventoGestionaleFW";
				/// <summary>
				/// Entity set name
				/// </summary>
				public const string EntitySetName = "CondizioneAttivazioneEventoGestionaleFWSet";
				#region Properties
				/// <summary>
				/// Argconfr (property informations)
				/// </summary>
				public const string Argconfr = "Argconfr";
				/// <summary>
				/// Argomento (property informations)
				/// </summary>
				public const string Argomento = "Argomento";
				/// <summary>
				/// Id (property informations)
				/// </summary>
				public const string Id = "Id";
				/// <summary>
				/// IdFw8h (property informations)
				/// </summary>
				public const string IdFw8h = "IdFw8h";
				/// <summary>
				/// IndAndor (property informations)
				/// </summary>
				public const string IndAndor = "IndAndor";
				/// <summary>
				/// IndOperatore (property informations)
				/// </summary>
				public const string IndOperatore = "IndOperatore";
				/// <summary>
				/// IndTipoconfr (property informations)
				/// </summary>
				public const string IndTipoconfr = "IndTipoconfr";
				/// <summary>
				/// Prog (property informations)
				/// </summary>
				public const string Prog = "Prog";
				/// <summary>
				/// Valconfr (property informations)
				/// </summary>
				public const string Valconfr = "Valconfr";
				#endregion Properties
				
				#region Graph
				/// <summary>
				/// Parent (navigation property informations)
				/// </summary>
				public const string Parent = "Parent";
				#endregion Graph
		}
			#endregion Informations
		#region DatabaseInformations
        /// <summary>
				/// Database informations
				/// </summary>
			public static class DatabaseInformations
			{
			/// <summary>
			/// Table Name
			/// </summary>
			public const string TableName = "FW8T_MONREGCOND";
			#region Properties
			 
			/// <summary>
			/// Argconfr (property database informations)
			/// </summary>
			public const string Argconfr = "FW8T_ARGCONFR";
			 
			/// <summary>
			/// Argomento (property database informations)
			/// </summary>
			public const string Argomento = "FW8T_ARGOMENTO";
			 
			/// <summary>
			/// Id (property database informations)
			/// </summary>
			public const string Id = "FW8T_ID";
			 
			/// <summary>
			/// IdFw8h (property database informations)
			/// </summary>
			public const string IdFw8h = "FW8T_ID_FW8H";
			 
			/// <summary>
			/// IndAndor (property database informations)
			/// </summary>
			public const string IndAndor = "FW8T_INDANDOR";
			 
			/// <summary>
			/// IndOperatore (property database informations)
			/// </summary>
			public const string IndOperatore = "FW8T_INDOPERATORE";
			 
			/// <summary>
			/// IndTipoconfr (property database informations)
			/// </summary>
			public const string IndTipoconfr = "FW8T_INDTIPOCONFR";
			 
			/// <summary>
			/// Prog (property database informations)
			/// </summary>
			public const string Prog = "FW8T_PROG";
			 
			/// <summary>
			/// Valconfr (property database informations)
			/// </summary>
			public const string Valconfr = "FW8T_VALCONFR";
			#endregion Properties
		}
			#endregion DatabaseInformations
	}
    #endregion entity
}
