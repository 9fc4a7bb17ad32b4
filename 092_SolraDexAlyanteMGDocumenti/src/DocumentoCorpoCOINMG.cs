/*
 * Holds one row of table DO53_DOCCORPOCOIN as a data-contract entity whose properties raise
 * OnPropertyChanging and OnPropertyChanged only when the new value differs from the stored one.
 * Three key values (DittaCg18, NumregCo99, ProgRiga) are read live from the parent
 * DocumentoCorpoMG whenever one is attached, and are copied into local fields when Parent is
 * assigned. The nested key class mirrors the same three values, going through its owning entity
 * when EntityOwner is set and otherwise using its own fields. Equality and hashing combine the
 * base check, the three key values and an optional ICanExtendEntityEquals extension.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.MG_Documenti.Contracts;


namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// Classe che rappresenta l'_business entity_ DocumentoCorpoCOINMG.
	/// </summary>
	#region Attributi

	[DataContract(IsReference = true)]
	[MetadataType(typeof(DocumentoCorpoCOINMG_Validations))]
	public class DocumentoCorpoCOINMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoCOINMG.DocumentoCorpoCOINMGKey>
	{
		private string _contodestPc03;
		private string _contoorigPc03;
		/// <summary>
		/// Used by the DittaCg18 getter only while Parent is null; with a parent attached it keeps
		/// the last value copied or assigned.
		/// </summary>
		private decimal _dittaCg18;
		private decimal _flgEsclriga;
		private System.Nullable<decimal> _idmediaCg99;
		private string _numregCo99;
		private System.Nullable<decimal> _pdcdestPc01;
		private System.Nullable<decimal> _pdcorigPc01;
		private System.Nullable<decimal> _pdcvdsdestPc01;
		private System.Nullable<decimal> _pdcvdsorigPc01;
		/// <summary>
		/// Like _dittaCg18, read only while no parent is attached.
		/// </summary>
		private decimal _progRiga;
		private string _vdsdestPc03;
		private string _vdsorigPc03;

		#endregion
		
		/// <summary>
		/// Initializes the <see cref="DocumentoCorpoCOINMG"/> class.
		/// </summary>
		static DocumentoCorpoCOINMG()
		{
			// Registers the validations type with TypeDescriptor, so code that reads attributes
			// through TypeDescriptor also sees the attributes declared on
			// DocumentoCorpoCOINMG_Validations; the static constructor runs once, before the type
			// is first used.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoCOINMG), typeof(DocumentoCorpoCOINMG_Validations)), typeof(DocumentoCorpoCOINMG));
		}

		#region Entity's Infos & Properties
		
		/// <summary>
		/// These strings match the names passed to OnPropertyChanging and OnPropertyChanged in the
		/// setters below, so listeners can compare against them.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "DocumentoCorpoCOINMG";
			public const string EntitySetName = "DocumentoCorpoCOINMGSet";
			public const string ContodestPc03 = "ContodestPc03";
			public const string ContoorigPc03 = "ContoorigPc03";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgEsclriga = "FlgEsclriga";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string NumregCo99 = "NumregCo99";
			public const string PdcdestPc01 = "PdcdestPc01";
			public const string PdcorigPc01 = "PdcorigPc01";
			public const string PdcvdsdestPc01 = "PdcvdsdestPc01";
			public const string PdcvdsorigPc01 = "PdcvdsorigPc01";
			public const string ProgRiga = "ProgRiga";
			public const string VdsdestPc03 = "VdsdestPc03";
			public const string VdsorigPc03 = "VdsorigPc03";
			public const string Parent = "Parent";
		}

		/// <summary>
		/// Gets the Contodest Pc03
		/// </summary>
		[DataMember]
	    [MaxTextLength(15)] 
		public string ContodestPc03
		{
			get
			{   
				return _contodestPc03;
			}
			set
			{
				// object.Equals treats two nulls as equal and compares strings by value, so
				// assigning the current value raises no notifications.
				if (!object.Equals(value, _contodestPc03))
				{
					OnPropertyChanging("ContodestPc03");
					_contodestPc03 = value;
					OnPropertyChanged("ContodestPc03");					
				}
			}
		} 
		/// <summary>
		/// Gets the Contoorig Pc03
		/// </summary>
		[DataMember]
	    [MaxTextLength(15)] 
		public string ContoorigPc03
		{
			get
			{   
				return _contoorigPc03;
			}
			set
			{
				if (!object.Equals(value, _contoorigPc03))
				{
					OnPropertyChanging("ContoorigPc03");
					_contoorigPc03 = value;
					OnPropertyChanged("ContoorigPc03");					
				}
			}
		} 
		/// <summary>
		/// Gets the Ditta Cg18
		/// </summary>
		[DataMember]
	    [WellFormedNumber(5, 0)]
	    [Mandatory] 
		internal decimal DittaCg18
		{
			get
			{  
				// With a parent attached, the value comes from the parent's "Ditta" property and
				// the local field is ignored; if that property yields null or a non-decimal, the
				// unboxing cast throws.
				if (Parent != null) 
				{
					decimal var = (decimal)Parent.GetPropertyValue("Ditta"); 
					return (decimal)Parent.GetPropertyValue("Ditta");
				}
				return _dittaCg18;
			}
			private set
			{
				// Notifications and the key update happen only with no parent; otherwise the field
				// is written silently, and while the parent stays attached the getter still
				// returns the parent's value (parent Ditta 1, assigning 2 stores 2 but DittaCg18
				// still reads 1).
				if (!object.Equals(value, _dittaCg18) && Parent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					// If the key's EntityOwner is this entity, the key setter writes back into
					// this property; because _dittaCg18 already holds the value, that nested call
					// takes the else branch and the recursion ends.
					CurrentKey.DittaCg18 = value;
					OnPropertyChanged("DittaCg18");					
				}
				else 
					_dittaCg18 = value;
			}
		} 
		/// <summary>
		/// Gets the Flgesclriga
		/// </summary>
		[DataMember]
	    [WellFormedNumber(1, 0)]
	    [Mandatory] 
		public decimal FlgEsclriga
		{
			get
			{   
				return _flgEsclriga;
			}
			set
			{
				if (!object.Equals(value, _flgEsclriga))
				{
					OnPropertyChanging("FlgEsclriga");
					_flgEsclriga = value;
					OnPropertyChanged("FlgEsclriga");					
				}
			}
		} 
		/// <summary>
		/// Gets the Idmedia Cg99
		/// </summary>
		[DataMember]
	    [WellFormedNumber(12, 0)]
	    
		public System.Nullable<decimal> IdmediaCg99
		{
			get
			{   
				return _idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");					
				}
			}
		} 
		/// <summary>
		/// Gets the Numreg Co99
		/// </summary>
		[DataMember]
	    [MaxTextLength(12)] 
	    [Mandatory] 
		internal string NumregCo99
		{
			get
			{  
				// Same parent lookup as DittaCg18, using "NumReg"; a null from the parent casts to
				// a null string without throwing.
				if (Parent != null) 
				{
					string var = (string)Parent.GetPropertyValue("NumReg"); 
					return (string)Parent.GetPropertyValue("NumReg");
				}
				return _numregCo99;
			}
			private set
			{
				// Mirrors the DittaCg18 setter: silent write when a parent is attached or the
				// value is unchanged.
				if (!object.Equals(value, _numregCo99) && Parent == null)
				{
					OnPropertyChanging("NumregCo99");
					_numregCo99 = value;
					CurrentKey.NumregCo99 = value;
					OnPropertyChanged("NumregCo99");					
				}
				else 
					_numregCo99 = value;
			}
		} 
		/// <summary>
		/// Gets the Pdcdest Pc01
		/// </summary>
		[DataMember]
	    [WellFormedNumber(3, 0)]
	    
		public System.Nullable<decimal> PdcdestPc01
		{
			get
			{   
				return _pdcdestPc01;
			}
			set
			{
				if (!object.Equals(value, _pdcdestPc01))
				{
					OnPropertyChanging("PdcdestPc01");
					_pdcdestPc01 = value;
					OnPropertyChanged("PdcdestPc01");					
				}
			}
		} 
		/// <summary>
		/// Gets the Pdcorig Pc01
		/// </summary>
		[DataMember]
	    [WellFormedNumber(3, 0)]
	    
		public System.Nullable<decimal> PdcorigPc01
		{
			get
			{   
				return _pdcorigPc01;
			}
			set
			{
				if (!object.Equals(value, _pdcorigPc01))
				{
					OnPropertyChanging("PdcorigPc01");
					_pdcorigPc01 = value;
					OnPropertyChanged("PdcorigPc01");					
				}
			}
		} 
		/// <summary>
		/// Gets the Pdcvdsdest Pc01
		/// </summary>
		[DataMember]
	    [WellFormedNumber(3, 0)]
	    
		public System.Nullable<decimal> PdcvdsdestPc01
		{
			get
			{   
				return _pdcvdsdestPc01;
			}
			set
			{
				if (!object.Equals(value, _pdcvdsdestPc01))
				{
					OnPropertyChanging("PdcvdsdestPc01");
					_pdcvdsdestPc01 = value;
					OnPropertyChanged("PdcvdsdestPc01");					
				}
			}
		} 
		/// <summary>
		/// Gets the Pdcvdsorig Pc01
		/// </summary>
		[DataMember]
	    [WellFormedNumber(3, 0)]
	    
		public System.Nullable<decimal> PdcvdsorigPc01
		{
			get
			{   
				return _pdcvdsorigPc01;
			}
			set
			{
				if (!object.Equals(value, _pdcvdsorigPc01))
				{
					OnPropertyChanging("PdcvdsorigPc01");
					_pdcvdsorigPc01 = value;
					OnPropertyChanged("PdcvdsorigPc01");					
				}
			}
		} 
		/// <summary>
		/// Gets the Progrriga
		/// </summary>
		[DataMember]
	    [WellFormedNumber(6, 0)]
	    [Mandatory] 
		internal decimal ProgRiga
		{
			get
			{  
				// The parent property read here is "ProgrRiga", spelled differently from this
				// property's own name.
				if (Parent != null) 
				{
					decimal var = (decimal)Parent.GetPropertyValue("ProgrRiga"); 
					return (decimal)Parent.GetPropertyValue("ProgrRiga");
				}
				return _progRiga;
			}
			private set
			{
				// Mirrors the DittaCg18 setter, keeping the key's ProgRiga in step while no parent
				// is attached.
				if (!object.Equals(value, _progRiga) && Parent == null)
				{
					OnPropertyChanging("ProgRiga");
					_progRiga = value;
					CurrentKey.ProgRiga = value;
					OnPropertyChanged("ProgRiga");					
				}
				else 
					_progRiga = value;
			}
		} 
		/// <summary>
		/// Gets the Vdsdest Pc03
		/// </summary>
		[DataMember]
	    [MaxTextLength(15)] 
		public string VdsdestPc03
		{
			get
			{   
				return _vdsdestPc03;
			}
			set
			{
				if (!object.Equals(value, _vdsdestPc03))
				{
					OnPropertyChanging("VdsdestPc03");
					_vdsdestPc03 = value;
					OnPropertyChanged("VdsdestPc03");					
				}
			}
		} 
		/// <summary>
		/// Gets the Vdsorig Pc03
		/// </summary>
		[DataMember]
	    [MaxTextLength(15)] 
		public string VdsorigPc03
		{
			get
			{   
				return _vdsorigPc03;
			}
			set
			{
				if (!object.Equals(value, _vdsorigPc03))
				{
					OnPropertyChanging("VdsorigPc03");
					_vdsorigPc03 = value;
					OnPropertyChanged("VdsorigPc03");					
				}
			}
		} 
		
		
		
		
		/// <summary>
		/// Casts the base key to this entity's key type; CreateKey below supplies that type, and
		/// any other key type would make the cast throw.
		/// </summary>
		public DocumentoCorpoCOINMGKey CurrentKey { get { return (DocumentoCorpoCOINMGKey)((IEntityWithKey)this).CurrentKey; } }
#region DataContainerParent methods

		[DataMember]
		public DocumentoCorpoMG Parent 
		{
			// The parent is stored in the base ParentEntity; the "as" cast returns null for a
			// parent of another type, and the key getters then fall back to local fields.
			get { return ((IEntity)this).ParentEntity as DocumentoCorpoMG; } 
			internal set 
			{ 
				// Unlike the other setters, this compares against the base ParentEntity rather
				// than a local field.
				if (!object.Equals(value, ((IEntity)this).ParentEntity)) 
				{
 					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// ParentEntity is already assigned at this point, so the three private setters
					// below see a non-null Parent and take their silent branch: they snapshot the
					// parent's values into the local fields with no notifications and no key
					// write. Setting Parent to null skips this and leaves the last snapshot in
					// place.
					if (value != null)
					{
						DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
						NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
						ProgRiga = (decimal)Parent.GetPropertyValue("ProgrRiga");
					}
					OnPropertyChanged("Parent"); 
				}
			}
		}
#endregion
		/// <summary>
		/// Maps each property to its column in DO53_DOCCORPOCOIN, in the same order as
		/// Informations.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "DO53_DOCCORPOCOIN";
			public const string ContodestPc03 = "DO53_CONTODEST_PC03";
			public const string ContoorigPc03 = "DO53_CONTOORIG_PC03";
			public const string DittaCg18 = "DO53_DITTA_CG18";
			public const string FlgEsclriga = "DO53_FLGESCLRIGA";
			public const string IdmediaCg99 = "DO53_IDMEDIA_CG99";
			public const string NumregCo99 = "DO53_NUMREG_CO99";
			public const string PdcdestPc01 = "DO53_PDCDEST_PC01";
			public const string PdcorigPc01 = "DO53_PDCORIG_PC01";
			public const string PdcvdsdestPc01 = "DO53_PDCVDSDEST_PC01";
			public const string PdcvdsorigPc01 = "DO53_PDCVDSORIG_PC01";
			public const string ProgRiga = "DO53_PROGRIGA";
			public const string VdsdestPc03 = "DO53_VDSDEST_PC03";
			public const string VdsorigPc03 = "DO53_VDSORIG_PC03";
		}
		#endregion
	
		#region equality

		/// <summary>
		/// Determines whether the specified <see cref="System.Object"/> is equal to the current <see cref="DocumentoCorpoCOINMG"/>.
		/// </summary>
		public override bool Equals(object obj)
		{
			// The direct cast below assumes base.Equals has already returned false for null and
			// for objects of another type; otherwise it would throw.
			if (!base.Equals(obj))
				return false;
			DocumentoCorpoCOINMG other = (DocumentoCorpoCOINMG)obj;

			// The getters are compared, so with parents attached the comparison uses the parents'
			// Ditta, NumReg and ProgrRiga values, not the local fields.
			if (!object.Equals(DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(NumregCo99, other.NumregCo99)) return false;
			if (!object.Equals(ProgRiga, other.ProgRiga)) return false;
			// Checked only after the three key values match, and followed by the optional
			// extension; without an ICanExtendEntityEquals implementation the result is true.
			if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			var eq = this as ICanExtendEntityEquals<DocumentoCorpoCOINMG>;
			return eq != null ? eq.ExtendEquals(other) : true;
		}

		/// <summary>
		/// Serves as a hash function for a particular type.
		/// </summary>
		public override int GetHashCode()
		{
			// XORs the same three values Equals compares, so equal entities get equal hashes; a
			// null NumregCo99 contributes 0. The hash changes when the parent or its values
			// change.
			int hashCode = DittaCg18.GetHashCode() ^ (NumregCo99 != null ? NumregCo99.GetHashCode() : 0) ^ ProgRiga.GetHashCode();
			var eq = this as ICanExtendEntityEquals<DocumentoCorpoCOINMG>;
			return eq != null ? hashCode ^ eq.ExtendGetHashCode() : hashCode;
		}


		/// <summary>
		/// A null left operand is equal only to a null right operand; otherwise the comparison goes
		/// to Equals.
		/// </summary>
		public static bool operator ==(DocumentoCorpoCOINMG obj, DocumentoCorpoCOINMG other)
		{
            return !ReferenceEquals(obj, null) ? obj.Equals(other) : ReferenceEquals(other, null);
		}

		public static bool operator !=(DocumentoCorpoCOINMG obj, DocumentoCorpoCOINMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Members

		/// <summary>
		/// Creates an empty key with no owner entity, so its properties use its own fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new DocumentoCorpoCOINMGKey();
		}

		/// <summary>
		/// Binds the key to the given entity; the cast throws if that entity is not a
		/// DocumentoCorpoCOINMG.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new DocumentoCorpoCOINMGKey((DocumentoCorpoCOINMG)currentEntity);
		}
		#endregion

        #region DocumentoCorpoCOINMGKey
        /// <summary>
        /// Holds the three identifying values, forwarding reads and writes to the owning entity
        /// when one is set and otherwise keeping them in its own fields.
        /// </summary>
        [DataContract(IsReference = true)]
		public class DocumentoCorpoCOINMGKey : BaseKey
		{

            #region Constructors
            public DocumentoCorpoCOINMGKey()
				: base()
			{
			}

			public DocumentoCorpoCOINMGKey(DocumentoCorpoCOINMG currentEntity)
				: base( currentEntity)
			{

			}
			#endregion

			#region Attributi

			private decimal _dittaCg18;
			private string _numregCo99;
			private decimal _progRiga;

			#endregion

            #region Properties

            /// <summary>
            /// Gets or sets the Ditta Cg18.
            /// </summary>
            /// <value>The Ditta Cg18.</value>
            [DataMember]
			public decimal DittaCg18
			{
				get 
        { 
            // With an owner, the value reflects the entity's getter, including any value read from
            // the entity's parent.
            return EntityOwner != null ? ((DocumentoCorpoCOINMG)EntityOwner).DittaCg18 : _dittaCg18; 
        }
        set
        {
            // The local field is written in both cases; the owner's setter is private but
            // reachable from this nested class, and it ignores the value while the owner has a
            // parent.
            _dittaCg18 = value;
            if (EntityOwner != null)
            {
                ((DocumentoCorpoCOINMG)EntityOwner).DittaCg18 = value;
            }
        }
			}

            /// <summary>
            /// Gets or sets the Numreg Co99.
            /// </summary>
            /// <value>The Numreg Co99.</value>
            [DataMember]
			public string NumregCo99
			{
				get 
        { 
            return EntityOwner != null ? ((DocumentoCorpoCOINMG)EntityOwner).NumregCo99 : _numregCo99; 
        }
        set
        {
            // Same write-through pattern as DittaCg18, so the field and the owner's NumregCo99
            // stay in step.
            _numregCo99 = value;
            if (EntityOwner != null)
            {
                ((DocumentoCorpoCOINMG)EntityOwner).NumregCo99 = value;
            }
        }
			}

            /// <summary>
            /// Gets or sets the Progrriga.
            /// </summary>
            /// <value>The Progrriga.</value>
            [DataMember]
			public decimal ProgRiga
			{
				get 
        { 
            return EntityOwner != null ? ((DocumentoCorpoCOINMG)EntityOwner).ProgRiga : _progRiga; 
        }
        set
        {
            // Same write-through pattern; the owner's setter reaches back into this key only when
            // the owner has no parent.
            _progRiga = value;
            if (EntityOwner != null)
            {
                ((DocumentoCorpoCOINMG)EntityOwner).ProgRiga = value;
            }
        }
			}
            #endregion
		}
		#endregion
	}
}
