/*
 * Entity for a subtype of extended attributes, stored in table CO5H_SOTTOTIPIATTRIBUTI under the
 * column names in DatabaseInformations. It follows the same pattern as the range entity:
 * contract-facing properties forward to column-named properties, whose setters notify only on a
 * real change. It has no parent or child collections. Identity rests on Idstipo alone, which
 * Equals, GetHashCode and the nested key class all use.
 */
namespace SolraDex.Alyante.CO_Extendibility
{
    using System;
    using System.ServiceModel;
    using System.Xml.Serialization;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.MetaData;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using System.Linq.Expressions;
    using System.ComponentModel.DataAnnotations;
    
    
    [DataContract(IsReference=true)]
    [MetadataType(typeof(AttributiEstesiSottotipiCO_Validations))]
    public class AttributiEstesiSottotipiCO : BaseEntity , IAttributiEstesiSottoTipoContract, IEntityWithTypedKey<AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey>
    {
        #region Localized Properties Implementation
        /// <summary>
        /// The aliases keep the underlying types: FlagPreferito is a short like FlgPref, and
        /// FlagVisibile is a byte like FlgVisibile. Writing them therefore raises notifications
        /// under the column-named property names.
        /// </summary>
        public string Descrizione
        {
            get
            {
                return Descr;
            }
            set
            {
                Descr = value;
            }
        }
        public short FlagPreferito
        {
            get
            {
                return FlgPref;
            }
            set
            {
                FlgPref = value;
            }
        }
        public byte FlagVisibile
        {
            get
            {
                return FlgVisibile;
            }
            set
            {
                FlgVisibile = value;
            }
        }
        public Int32 Id
        {
            get
            {
                return Idstipo;
            }
            set
            {
                Idstipo = value;
            }
        }
        public Int16 IdTipo
        {
            get
            {
                return IdtipoCo5a;
            }
            set
            {
                IdtipoCo5a = value;
            }
        }
        #endregion
        /// <summary>
        /// Registers the metadata provider with TypeDescriptor once per type, so
        /// TypeDescriptor-based property lookups include the validations class's attributes.
        /// </summary>
        static AttributiEstesiSottotipiCO()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiSottotipiCO), typeof(AttributiEstesiSottotipiCO_Validations)), typeof(AttributiEstesiSottotipiCO));
        }

		/// <summary>
		/// Left empty because this entity owns no child collections to create or register.
		/// </summary>
		public AttributiEstesiSottotipiCO() 
		{
								}

		#region Children collection and parent logic
		#endregion
		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(255)]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				// As in every setter here, object.Equals suppresses notifications when the new
				// value equals the stored one.
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.Int16 FlgPref
		{
			get { return _flgPref; }
			set
			{
				if(!object.Equals(value, _flgPref))
				{
					OnPropertyChanging("FlgPref");
					_flgPref = value;
					OnPropertyChanged("FlgPref");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.Byte FlgVisibile
		{
			get { return _flgVisibile; }
			set
			{
				if(!object.Equals(value, _flgVisibile))
				{
					OnPropertyChanging("FlgVisibile");
					_flgVisibile = value;
					OnPropertyChanged("FlgVisibile");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idstipo
		{
			get { return _idstipo; }
			set
			{
				if(!object.Equals(value, _idstipo))
				{
					OnPropertyChanging("Idstipo");
					_idstipo = value;
					OnPropertyChanged("Idstipo");
				}
			}
		}

		/// <summary>
		/// IdtipoCo5a is an Int16, so the IdTipo alias accepts only values in the Int16 range.
		/// </summary>
		[DataMember]
		[Mandatory()]
		public System.Int16 IdtipoCo5a
		{
			get { return _idtipoCo5a; }
			set
			{
				if(!object.Equals(value, _idtipoCo5a))
				{
					OnPropertyChanging("IdtipoCo5a");
					_idtipoCo5a = value;
					OnPropertyChanged("IdtipoCo5a");
				}
			}
		}

		
		private System.String _descr;
		
		private System.Int16 _flgPref;
		
		private System.Byte _flgVisibile;
		
		private System.Int32 _idstipo;
		
		private System.Int16 _idtipoCo5a;
		
		public AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey CurrentKey
		{
			get
			{
				// Casts the key held by IEntityWithKey to the nested key type; a key object of any
				// other type throws InvalidCastException.
				return (AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion
		#region Equals & GetHashCode & operators
		/// <summary>
		/// The same ordered checks as the range entity: base.Equals, then the Idstipo match, then
		/// CustomEqualityEvaluationForAddedItems, then the optional ICanExtendEntityEquals hook.
		/// The result is true when no hook is implemented and every earlier step passes.
		/// </summary>
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			
			var other = ((AttributiEstesiSottotipiCO)obj);
							if (!object.Equals(this.Idstipo, other.Idstipo)) return false;
						if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiSottotipiCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
			
		}

		public override int GetHashCode()
		{
			// Built from Idstipo alone, with the optional hook's hash XORed in, so two instances
			// that Equals accepts share the same Idstipo part.
			int partial = this.Idstipo.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiSottotipiCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AttributiEstesiSottotipiCO obj, AttributiEstesiSottotipiCO other)
		{
			// Two nulls compare equal, a single null compares unequal, and otherwise the left
			// operand's Equals decides.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttributiEstesiSottotipiCO obj, AttributiEstesiSottotipiCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AttributiEstesiSottotipiCOKey();
		}

		/// <summary>
		/// The entity-bound key reads and writes Idstipo on the given entity; the parameterless
		/// overload creates a detached key.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttributiEstesiSottotipiCOKey((AttributiEstesiSottotipiCO)currentEntity);
		}
		#endregion
		#region Informations
        /// <summary>
        /// Property names as strings, matching the names passed to the change notifications.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "AttributiEstesiSottotipiCO";
            public const string EntitySetName = "AttributiEstesiSottotipiCOSet";

			public const string Descr = "Descr";
			public const string FlgPref = "FlgPref";
			public const string FlgVisibile = "FlgVisibile";
			public const string Idstipo = "Idstipo";
			public const string IdtipoCo5a = "IdtipoCo5a";
            }
        #endregion
		#region Database Table and Columns Informations
		/// <summary>
		/// Column names in CO5H_SOTTOTIPIATTRIBUTI for each property, keyed by the same names as
		/// Informations.
		/// </summary>
		public static class DatabaseInformations
		{
            public const string TableName = "CO5H_SOTTOTIPIATTRIBUTI";

			public const string Descr = "CO5H_DESCR";
			public const string FlgPref = "CO5H_FLGPREF";
			public const string FlgVisibile = "CO5H_FLGVISIBILE";
			public const string Idstipo = "CO5H_IDSTIPO";
			public const string IdtipoCo5a = "CO5H_IDTIPO_CO5A";
		}
		#endregion

		[DataContract(IsReference=true)]
        public class AttributiEstesiSottotipiCOKey : BaseKey
        {
            public AttributiEstesiSottotipiCOKey() : 
                    base()
            {
            }

            public AttributiEstesiSottotipiCOKey(AttributiEstesiSottotipiCO currentEntity) : 
                    base(currentEntity)
            {
            }
            
			
            
            [DataMember]
			public System.Int32 Idstipo
			{
				get
				{
					// A bound key returns the owner's live Idstipo; only an unbound key falls back
					// to its own field.
					if (this.EntityOwner != null)
					{
						return (System.Int32)(((AttributiEstesiSottotipiCO)this.EntityOwner).Idstipo);
					}
					else
						return _idstipo;
				}
				set
				{
					// Stored locally first so an unbound key keeps the value, then pushed to the
					// owner, which raises that entity's change notifications if the value differs.
					this._idstipo = value;
					
					if (this.EntityOwner != null)
					{
						((AttributiEstesiSottotipiCO)this.EntityOwner).Idstipo = value;						
					}
				}
			} 
			
			private System.Int32 _idstipo; 
        }
	}
}
