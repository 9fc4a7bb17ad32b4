/*
 * Entity for one value row of an extended attribute, stored in table CO5D_VALATTRIBUTI under the
 * column names listed in DatabaseInformations. The contract-facing properties (Descrizione, Id,
 * ValoreNum and the rest) only forward to the column-named properties. Those setters raise
 * OnPropertyChanging and OnPropertyChanged, but only when the value really changes. An instance
 * may sit under an AttributiEstesiAnagCO parent, and while it does, the parent's Idattributo takes
 * the place of IdattributoCo5b. Identity rests on Idvalattributo: Equals, GetHashCode and the
 * nested key class all read it, and the key writes through to its owner entity.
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
    
    
    /// <summary>
    /// The MetadataType attribute and the static constructor below both point at
    /// AttributiEstesiRangeCO_Validations, so validation attributes declared there apply to this
    /// class's properties.
    /// </summary>
    [DataContract(IsReference=true)]
    [MetadataType(typeof(AttributiEstesiRangeCO_Validations))]
    public class AttributiEstesiRangeCO : BaseEntity , IAttributiEstesiRangeContract, IEntityWithTypedKey<AttributiEstesiRangeCO.AttributiEstesiRangeCOKey>
    {
        #region Localized Properties Implementation
        /// <summary>
        /// Each property in this region aliases a column-named property, so writing Id, for
        /// example, goes through the Idvalattributo setter and raises notifications under the name
        /// "Idvalattributo", not "Id".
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
        public Int32 Id
        {
            get
            {
                return Idvalattributo;
            }
            set
            {
                Idvalattributo = value;
            }
        }
        public Int32 IdAnagraficaAttributo
        {
            get
            {
                return IdattributoCo5b;
            }
            set
            {
                IdattributoCo5b = value;
            }
        }
        public System.Nullable<System.DateTime> ValoreData
        {
            get
            {
                return Valoredata;
            }
            set
            {
                Valoredata = value;
            }
        }
        public String ValoreNota
        {
            get
            {
                return Valorenota;
            }
            set
            {
                Valorenota = value;
            }
        }
        public System.Nullable<Decimal> ValoreNum
        {
            get
            {
                return Valorenum;
            }
            set
            {
                Valorenum = value;
            }
        }
        public String ValoreString
        {
            get
            {
                return Valorestr;
            }
            set
            {
                Valorestr = value;
            }
        }
        #endregion
        /// <summary>
        /// Registers the metadata provider with TypeDescriptor once, before the type is first used,
        /// so TypeDescriptor-based lookups also see the attributes declared on the validations
        /// class.
        /// </summary>
        static AttributiEstesiRangeCO()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttributiEstesiRangeCO), typeof(AttributiEstesiRangeCO_Validations)), typeof(AttributiEstesiRangeCO));
        }

		public AttributiEstesiRangeCO() 
		{
									// Goes through the internal DescrLinguaCO setter rather than
									// the field: since the field is still null, the setter raises
									// change notifications and registers the new set with
									// AddChildrenCollection.
									this.DescrLinguaCO = new AttributiEstesiRangeLinguaCOSet(this);
								}

		#region Children collection and parent logic
		#endregion
		#region Properties
		[DataMember]
		[MaxTextLength(255)]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				// object.Equals compares values, so assigning the current value again (including
				// null to null) raises no notification; the same guard is used by every plain
				// setter in this class.
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public System.Nullable<System.Decimal> DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if(!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.Int16 FlgDefault
		{
			get { return _flgDefault; }
			set
			{
				if(!object.Equals(value, _flgDefault))
				{
					OnPropertyChanging("FlgDefault");
					_flgDefault = value;
					OnPropertyChanged("FlgDefault");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 IdattributoCo5b
		{
			// While a parent is attached, the stored field is ignored; with a field of 7 and a
			// parent Idattributo of 12, the getter returns 12. The unboxing cast needs the parent
			// to return a boxed Int32, and any other type throws InvalidCastException.
			get
			{
				if (Parent != null)
				{
					return (int)Parent.GetPropertyValue("Idattributo"); 				
				}
				else
					return _idattributoCo5b;
			}
			set
			{
				// Notifications fire only for a real change while no parent is attached. With a
				// parent, the field is overwritten silently, and the getter keeps reporting the
				// parent's value either way.
				if(!object.Equals(value, _idattributoCo5b) && Parent == null)
				{
					OnPropertyChanging("IdattributoCo5b");
					_idattributoCo5b = value;
					OnPropertyChanged("IdattributoCo5b");
				}
				else
					_idattributoCo5b = value;
			}
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public System.Nullable<System.Decimal> IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if(!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idvalattributo
		{
			get { return _idvalattributo; }
			set
			{
				if(!object.Equals(value, _idvalattributo))
				{
					OnPropertyChanging("Idvalattributo");
					_idvalattributo = value;
					OnPropertyChanged("Idvalattributo");
				}
			}
		}

		
		[DataMember]
		public System.Nullable<System.DateTime> Valoredata
		{
			get { return _valoredata; }
			set
			{
				if(!object.Equals(value, _valoredata))
				{
					OnPropertyChanging("Valoredata");
					_valoredata = value;
					OnPropertyChanged("Valoredata");
				}
			}
		}

		[DataMember]
		[MaxTextLength(4000)]
		public System.String Valorenota
		{
			get { return _valorenota; }
			set
			{
				if(!object.Equals(value, _valorenota))
				{
					OnPropertyChanging("Valorenota");
					_valorenota = value;
					OnPropertyChanged("Valorenota");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(17, 6)]
		public System.Nullable<System.Decimal> Valorenum
		{
			get { return _valorenum; }
			set
			{
				if(!object.Equals(value, _valorenum))
				{
					OnPropertyChanging("Valorenum");
					_valorenum = value;
					OnPropertyChanged("Valorenum");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public System.String Valorestr
		{
			get { return _valorestr; }
			set
			{
				if(!object.Equals(value, _valorestr))
				{
					OnPropertyChanging("Valorestr");
					_valorestr = value;
					OnPropertyChanged("Valorestr");
				}
			}
		}

		
		private System.String _descr;
		
		private System.Nullable<System.Decimal> _dittaCg18;
		
		private System.Int16 _flgDefault;
		
		private System.Int32 _idattributoCo5b;
		
		private System.Nullable<System.Decimal> _idmediaCg99;
		
		private System.Int32 _idvalattributo;
		
		private System.Nullable<System.DateTime> _valoredata;
		
		private System.String _valorenota;
		
		private System.Nullable<System.Decimal> _valorenum;
		
		private System.String _valorestr;
		
		/// <summary>
		/// Casts the untyped key held by IEntityWithKey to the nested key type, so a key object of
		/// any other type makes this getter throw InvalidCastException.
		/// </summary>
		public AttributiEstesiRangeCO.AttributiEstesiRangeCOKey CurrentKey
		{
			get
			{
				return (AttributiEstesiRangeCO.AttributiEstesiRangeCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		
		[DataMember]
		[InternalMultipleRelation()]
		public AttributiEstesiRangeLinguaCOSet DescrLinguaCO
		{
			get
			{
							// Lazy creation covers instances whose field is still null, such as
							// ones materialized without running the constructor, and registers the
							// new set as a child collection the first time it is read.
							if(this._descrLinguaCO == null)
				{
					this._descrLinguaCO = new AttributiEstesiRangeLinguaCOSet(this);
					this.AddChildrenCollection(this._descrLinguaCO);
				}
				return this._descrLinguaCO;
			}
			internal set
			{
				if(!object.Equals(value, this._descrLinguaCO))
				{
					OnPropertyChanging("DescrLinguaCO");
					// The old set is unregistered before the new one is stored and registered, so
					// the entity never tracks both sets at once.
					if (this._descrLinguaCO != null) this.RemoveChildrenCollection(this._descrLinguaCO);
					this._descrLinguaCO = value;
					this.AddChildrenCollection(this._descrLinguaCO);
					this.OnPropertyChanged("DescrLinguaCO");
				}
			}
		}
		private AttributiEstesiRangeLinguaCOSet _descrLinguaCO;

		[DataMember]
		public AttributiEstesiAnagCO Parent
		{
			get
			{
				// Returns null both when there is no parent and when the parent entity is not an
				// AttributiEstesiAnagCO.
				return ((IEntity)this).ParentEntity as AttributiEstesiAnagCO;
			}
			internal set
			{
				// Attaching a non-null parent copies its Idattributo into IdattributoCo5b. Parent
				// is already set at that point, so the IdattributoCo5b setter takes its silent
				// branch. Detaching with null leaves that last copied value in the field, and the
				// getter then returns it.
				if(!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					//Setto la proprietà figlio se è una entity con identità derivata
					if(value != null )
						IdattributoCo5b = (int)Parent.GetPropertyValue("Idattributo");	
					OnPropertyChanged("Parent");
				}
			}
		}
												#endregion
		
		#region Equals & GetHashCode & operators
		/// <summary>
		/// Checks run in order: base.Equals, then the Idvalattributo match, then
		/// CustomEqualityEvaluationForAddedItems, then the optional ICanExtendEntityEquals hook.
		/// Any failing step returns false, and when no hook is implemented the result is true once
		/// the earlier steps pass.
		/// </summary>
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			
			var other = ((AttributiEstesiRangeCO)obj);
							if (!object.Equals(this.Idvalattributo, other.Idvalattributo)) return false;
						if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiRangeCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
			
		}

		public override int GetHashCode()
		{
			// The hash starts from Idvalattributo only, which Equals also requires to match.
			// Changing Idvalattributo while the instance is in a hashed collection changes its
			// hash.
			int partial = this.Idvalattributo.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AttributiEstesiRangeCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AttributiEstesiRangeCO obj, AttributiEstesiRangeCO other)
		{
			// Null-aware: two nulls are equal, one null is unequal, and otherwise the left
			// operand's Equals decides.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AttributiEstesiRangeCO obj, AttributiEstesiRangeCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			// The parameterless key is not bound to an entity, so its Idvalattributo lives in its
			// own field until set.
			return new AttributiEstesiRangeCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttributiEstesiRangeCOKey((AttributiEstesiRangeCO)currentEntity);
		}
		#endregion
		#region Informations
        /// <summary>
        /// These constants are the property names used as strings, the same names passed to
        /// OnPropertyChanging and OnPropertyChanged above.
        /// </summary>
        public static class Informations
        {
            public const string EntityName = "AttributiEstesiRangeCO";
            public const string EntitySetName = "AttributiEstesiRangeCOSet";

			public const string Descr = "Descr";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgDefault = "FlgDefault";
			public const string IdattributoCo5b = "IdattributoCo5b";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idvalattributo = "Idvalattributo";
			public const string Valoredata = "Valoredata";
			public const string Valorenota = "Valorenota";
			public const string Valorenum = "Valorenum";
			public const string Valorestr = "Valorestr";
			public const string DescrLinguaCO = "DescrLinguaCO";
			public const string Parent = "Parent";
            }
        #endregion
		#region Database Table and Columns Informations
		/// <summary>
		/// Maps each property to its column in CO5D_VALATTRIBUTI; the keys match the Informations
		/// names one to one.
		/// </summary>
		public static class DatabaseInformations
		{
            public const string TableName = "CO5D_VALATTRIBUTI";

			public const string Descr = "CO5D_DESCR";
			public const string DittaCg18 = "CO5D_DITTA_CG18";
			public const string FlgDefault = "CO5D_FLGDEFAULT";
			public const string IdattributoCo5b = "CO5D_IDATTRIBUTO_CO5B";
			public const string IdmediaCg99 = "CO5D_IDMEDIA_CG99";
			public const string Idvalattributo = "CO5D_IDVALATTRIBUTO";
			public const string Valoredata = "CO5D_VALOREDATA";
			public const string Valorenota = "CO5D_VALORENOTA";
			public const string Valorenum = "CO5D_VALORENUM";
			public const string Valorestr = "CO5D_VALORESTR";
		}
		#endregion

		/// <summary>
		/// Key whose only member is Idvalattributo. When bound to an entity through EntityOwner, it
		/// mirrors that entity's Idvalattributo instead of keeping an independent copy.
		/// </summary>
		[DataContract(IsReference=true)]
        public class AttributiEstesiRangeCOKey : BaseKey
        {
            public AttributiEstesiRangeCOKey() : 
                    base()
            {
            }

            public AttributiEstesiRangeCOKey(AttributiEstesiRangeCO currentEntity) : 
                    base(currentEntity)
            {
            }
            
			
            
            [DataMember]
			public System.Int32 Idvalattributo
			{
				get
				{
					// A bound key always reports the owner's current Idvalattributo, so changes
					// made on the entity show up here without copying.
					if (this.EntityOwner != null)
					{
						return (System.Int32)(((AttributiEstesiRangeCO)this.EntityOwner).Idvalattributo);
					}
					else
						return _idvalattributo;
				}
				set
				{
					// The local field is written first and in every case, so a key whose owner is
					// null still keeps the last assigned value.
					this._idvalattributo = value;
					
					if (this.EntityOwner != null)
					{
						((AttributiEstesiRangeCO)this.EntityOwner).Idvalattributo = value;						
					}
				}
			} 
			
			private System.Int32 _idvalattributo; 
        }
	}
}
