/*
 * Holds one agent row attached to a document header and maps it to the DO29_DOCTESAGENTI table
 * through the column names in DatabaseInformations. The key is made of DittaCg18, IdagenteMg17 and
 * NumregCo99. Once a DocumentoTestataMG parent is set, the DittaCg18 and NumregCo99 getters read
 * the parent's Ditta and NumReg instead of the entity's own fields. The agent code and the agent
 * ID are kept in step through pre-set and post-set hooks, which look the other value up through
 * IDocumentoTestataAgentiService. Equality and hashing use the three key values plus optional
 * extension hooks.
 */
using System;
using System.Dynamic;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE;

using SolraDex.AlyCE.Protocol.v2;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// IsReference keeps object identity in serialized graphs, and MetadataType tells consumers to
	/// read validation attributes from DocumentoTestataAgentiMG_Validations.
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(DocumentoTestataAgentiMG_Validations))]
	public class DocumentoTestataAgentiMG: BaseEntity, IEntityWithTypedKey<DocumentoTestataAgentiMG.DocumentoTestataAgentiMGKey>
	{
		#region Fields
		private string _codiceAgente;
		private decimal _dittaCg18;
		private decimal _flgAgerifer;
		private int _idagenteMg17;
		private decimal? _indModcalc;
		private decimal? _indRegprov;
		private string _numregCo99;
		private decimal _perprov;
		#endregion

		#region Constructors
		static DocumentoTestataAgentiMG()
		{
			// The static constructor runs once before the type is first used, so
			// TypeDescriptor-based validation sees the attributes from the validations class as if
			// they were declared here.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataAgentiMG), typeof(DocumentoTestataAgentiMG_Validations)), typeof(DocumentoTestataAgentiMG));
		}

		public DocumentoTestataAgentiMG()
		{
		}
		#endregion
		
		#region Properties
		[DataMember, MaxTextLength(20)]
		public string CodiceAgente
		{
			get
			{
				return _codiceAgente;
			}
			set
			{
				// An unchanged value returns at once, so no change events fire and no service
				// lookup runs.
				if (!object.Equals(value, this._codiceAgente ))
				{
					OnPropertyChanging("CodiceAgente");			
					// PreSet may swap a null or empty code for the code looked up from the current
					// ID. PostSet then writes _idagenteMg17 straight to the field, which skips the
					// IdagenteMg17 setter, its events and any recursion. Example: setting "A1"
					// while the ID is 0 keeps "A1", and PostSet then stores the ID looked up for
					// "A1".
					PreSet_CodiceAgente(ref value);
					this._codiceAgente = value;
					PostSet_CodiceAgente(value);
					OnPropertyChanged("CodiceAgente");
				}
			}		
		}
		
		[DataMember, WellFormedNumber(5, 0), Mandatory]
		internal decimal DittaCg18
		{
				// While a parent is attached, the stored field is ignored and the parent's Ditta
				// value is returned.
				get { return Parent == null ? _dittaCg18 : (decimal)Parent.GetPropertyValue("Ditta"); }
				private set {
						// Only a detached entity raises events and updates the key. If the key's
						// owner is this entity, the key setter calls back into this setter; the
						// field already equals value by then, so the else branch runs and the
						// round trip ends.
						if (!object.Equals(value, this._dittaCg18 ) && Parent == null)
						{
								OnPropertyChanging("DittaCg18");
								this._dittaCg18 = value;
								CurrentKey.DittaCg18 = value;
								OnPropertyChanged("DittaCg18");
						}
						else
								_dittaCg18 = value;
				}
		}
		
		[DataMember, WellFormedNumber(1, 0), Mandatory]
		public decimal FlgAgerifer
		{
			get
			{
				return _flgAgerifer;
			}
			set
			{
				if (!object.Equals(value, this._flgAgerifer ))
				{
					OnPropertyChanging("FlgAgerifer");			
					this._flgAgerifer = value;				
					OnPropertyChanged("FlgAgerifer");
				}
			}		
		}
		
		[DataMember, WellFormedNumber(10, 0), Mandatory]
		public int IdagenteMg17
		{
			get
			{
				return _idagenteMg17;
			}
			set
			{
				// When the value is unchanged, neither lookup hook runs.
				if (!object.Equals(value, this._idagenteMg17 ))
				{
					OnPropertyChanging("IdagenteMg17");			
					// PreSet turns a 0 into the ID looked up from the current code when that
					// lookup gives a non-zero result. PostSet then overwrites _codiceAgente with
					// the code for a non-zero ID. Example: assigning 0 while the code maps to 7
					// stores 7 and then re-reads the code for 7.
					this.PreSet_IdagenteMg17(ref value);
					this._idagenteMg17 = value;
					this.PostSet_IdagenteMg17(value);	
					OnPropertyChanged("IdagenteMg17");
				}
			}		
		}
		
		[DataMember, WellFormedNumber(2, 0)]
		public decimal? IndModcalc
		{
			get
			{
				return _indModcalc;
			}
			set
			{
				if (!object.Equals(value, this._indModcalc ))
				{
					OnPropertyChanging("IndModcalc");			
					this._indModcalc = value;				
					OnPropertyChanged("IndModcalc");
				}
			}		
		}
		
		[DataMember, WellFormedNumber(2, 0)]
		public decimal? IndRegprov
		{
			get
			{
				return _indRegprov;
			}
			set
			{
				if (!object.Equals(value, this._indRegprov ))
				{
					OnPropertyChanging("IndRegprov");			
					this._indRegprov = value;				
					OnPropertyChanged("IndRegprov");
				}
			}		
		}
		
		[DataMember, Mandatory, MaxTextLength(12)]
		internal string NumregCo99
		{
				// Same pattern as DittaCg18, using the parent's NumReg value.
				get { return Parent == null ? _numregCo99 : (string)Parent.GetPropertyValue("NumReg"); }
				private set {
						if (!object.Equals(value, this._numregCo99 ) && Parent == null)
						{
								OnPropertyChanging("NumregCo99");
								this._numregCo99 = value;
								CurrentKey.NumregCo99 = value;
								OnPropertyChanged("NumregCo99");
						}
						else
								_numregCo99 = value;
				}
		}
		
		[DataMember, Mandatory, WellFormedNumber(6, 3)]
		public decimal Perprov
		{
			get
			{
				return _perprov;
			}
			set
			{
				if (!object.Equals(value, this._perprov ))
				{
					OnPropertyChanging("Perprov");			
					this._perprov = value;				
					OnPropertyChanged("Perprov");
				}
			}		
		}
		
		public DocumentoTestataAgentiMGKey CurrentKey
		{
			get {
				return (DocumentoTestataAgentiMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		[DataMember]
		public DocumentoTestataMG Parent { 
			// Returns null when ParentEntity is unset or is not a DocumentoTestataMG.
			get { return ((IEntity)this).ParentEntity as DocumentoTestataMG; }
			internal set
			{
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// The parent is assigned first, so the private setters below take their else
					// branch: they only copy the values into the fields, with no events and no key
					// update. Setting the parent to null keeps the last copied values, and the
					// getters return them from then on.
					if (value != null)
					{
						this.DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
						this.NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region GetHashCode and Equals
		public override bool Equals(object obj)
		{			
			// The cast below assumes obj is a DocumentoTestataAgentiMG once base.Equals has
			// accepted it.
			if (!base.Equals(obj))
			{
				return false;
			}
			DocumentoTestataAgentiMG other = (DocumentoTestataAgentiMG)obj;
			// Key values are read through the getters, so attached entities are compared on their
			// parents' Ditta and NumReg.
			if (!object.Equals(DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(IdagenteMg17, other.IdagenteMg17)) return false;
			if (!object.Equals(NumregCo99, other.NumregCo99)) return false;
			if (!CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			// A type implementing ICanExtendEntityEquals can add checks of its own; without it,
			// equality ends here as true.
			ICanExtendEntityEquals<DocumentoTestataAgentiMG> extendedEntity = this as ICanExtendEntityEquals<DocumentoTestataAgentiMG>;
			if (extendedEntity == null) return true;
			return extendedEntity.ExtendEquals(other);
		}
 
		public override int GetHashCode()
		{
			// The key values are combined with XOR, and a null NumregCo99 contributes 0. The
			// extension hash is folded in the same way, so it stays consistent with Equals.
			int myHashCode = DittaCg18.GetHashCode() ^ IdagenteMg17.GetHashCode() ^ (NumregCo99 != null ? NumregCo99.GetHashCode() : 0);
			ICanExtendEntityEquals<DocumentoTestataAgentiMG> extendedEntity = this as ICanExtendEntityEquals<DocumentoTestataAgentiMG>;
			if (extendedEntity == null) return myHashCode;
			return myHashCode ^ extendedEntity.ExtendGetHashCode();
		}

		public static bool operator == (DocumentoTestataAgentiMG obj, DocumentoTestataAgentiMG other)
		{
			// Two null operands are equal, and a null compared with a non-null is unequal;
			// otherwise Equals decides.
			if (ReferenceEquals(obj, null)) return ReferenceEquals(other, null);
			return obj.Equals(other);
		}
 
		public static bool operator != (DocumentoTestataAgentiMG obj, DocumentoTestataAgentiMG other)
		{
			return !(obj == other);
		}
		#endregion
		
		#region Keys
		public override IEntityKey CreateKey()
		{
			// A key with no owning entity keeps its values in its own fields.
			return new DocumentoTestataAgentiMGKey();
		}
		
		public override IEntityKey CreateKey(AlyCE.DomainModel.IEntity currentEntity)
		{
			return new DocumentoTestataAgentiMGKey(((DocumentoTestataAgentiMG)currentEntity));
		}

		[DataContract(IsReference = true)]
		public class DocumentoTestataAgentiMGKey : BaseKey
		{
			#region Constructors
			public DocumentoTestataAgentiMGKey() : base()
			{
			}
			
			public DocumentoTestataAgentiMGKey(DocumentoTestataAgentiMG currentEntity): base(currentEntity)
			{
				
			}
			#endregion

			#region Key's Properties
			#region DittaCg18
			private decimal _dittaCg18;
			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					// While an owner is set, the key reflects the entity's live values and ignores
					// its own field.
					return EntityOwner != null ? ((DocumentoTestataAgentiMG)EntityOwner).DittaCg18 : _dittaCg18;
				}
				set
				{	
					// The field is always written, so the value is kept even when no owner is
					// present.
					_dittaCg18 = value;
					if(EntityOwner != null) 
					{
						((DocumentoTestataAgentiMG)EntityOwner).DittaCg18 = value;
					}					
				}
			}
			
			#endregion

			#region IdagenteMg17
			private int _idagenteMg17;
			[DataMember]
			public int IdagenteMg17
			{
				get
				{
					return EntityOwner != null ? ((DocumentoTestataAgentiMG)EntityOwner).IdagenteMg17 : _idagenteMg17;
				}
				set
				{	
					_idagenteMg17 = value;
					if(EntityOwner != null) 
					{
						((DocumentoTestataAgentiMG)EntityOwner).IdagenteMg17 = value;
					}					
				}
			}
			
			#endregion

			#region NumregCo99
			private string _numregCo99;
			[DataMember]
			public string NumregCo99
			{
				get
				{
					return EntityOwner != null ? ((DocumentoTestataAgentiMG)EntityOwner).NumregCo99 : _numregCo99;
				}
				set
				{	
					_numregCo99 = value;
					if(EntityOwner != null) 
					{
						((DocumentoTestataAgentiMG)EntityOwner).NumregCo99 = value;
					}					
				}
			}
			
			#endregion

			#endregion
		} // End - Of DocumentoTestataAgentiMGKey
		#endregion
		
		#region Informations
		//Maximum length on database for DocumentoTestataAgentiMG.CodiceAgente is 20
		//Maximum length on database for DocumentoTestataAgentiMG.NumregCo99 is 12

		public static class Informations 
		{
			/// <summary>
			/// These are property-name strings for name-based lookups; they match the property
			/// identifiers exactly.
			/// </summary>
			public const String EntityName = "DocumentoTestataAgentiMG";
			public const String EntitySetName = "DocumentoTestataAgentiMGSet";
			public const String CodiceAgente = "CodiceAgente";
			public const String DittaCg18 = "DittaCg18";
			public const String FlgAgerifer = "FlgAgerifer";
			public const String IdagenteMg17 = "IdagenteMg17";
			public const String IndModcalc = "IndModcalc";
			public const String IndRegprov = "IndRegprov";
			public const String NumregCo99 = "NumregCo99";
			public const String Perprov = "Perprov";
			public const String Parent = "Parent";
		}
		#endregion

		#region Table Informations
		public static class DatabaseInformations 
		{
			/// <summary>
			/// Column names cover the stored properties only; CodiceAgente and Parent have no entry
			/// here.
			/// </summary>
			public const String TableName = "DO29_DOCTESAGENTI";
			public const String DittaCg18 = "DO29_DITTA_CG18";
			public const String FlgAgerifer = "DO29_FLGAGERIFER";
			public const String IdagenteMg17 = "DO29_IDAGENTE_MG17";
			public const String IndModcalc = "DO29_INDMODCALC";
			public const String IndRegprov = "DO29_INDREGPROV";
			public const String NumregCo99 = "DO29_NUMREG_CO99";
			public const String Perprov = "DO29_PERPROV";
		}
		#endregion		
		private void PreSet_IdagenteMg17(ref int value)
		{
			// The lookup runs only when a non-empty code is already stored; otherwise idagenteMg17
			// stays 0.
			int idagenteMg17=0;
			if (this._codiceAgente != null   && this._codiceAgente != String.Empty)
			{
				idagenteMg17=this.GetIDAgenteFromCodice(this._codiceAgente);	
			}
			
			// An explicit non-zero ID passes through unchanged, and a 0 is replaced only by a
			// non-zero lookup result.
			if (value == 0 && idagenteMg17 != 0)
			{
				value=idagenteMg17;
			}

			return;			
		}

		private void PreSet_CodiceAgente(ref string value)
		{
			string codiceAgente="";
			// ID 0 counts as unset, so no lookup runs and codiceAgente stays empty.
			if (this._idagenteMg17 != 0)
			{
				codiceAgente=this.GetCodiceAgenteFromID(this._idagenteMg17);	
			}
			
			// A caller-supplied non-empty code always wins over the looked-up one.
			if (value == null || value == String.Empty)
			{
				if (codiceAgente != null && codiceAgente != String.Empty)
					{
					value=codiceAgente;
					}
			}

			return;			
		}
		
		
		private void PostSet_CodiceAgente(string value)
		{
			if (value != null   && value != String.Empty)
			{
				// The field is written directly, so IdagenteMg17 raises no change events for this
				// update.
				this._idagenteMg17=this.GetIDAgenteFromCodice(value);	
			}

			return;			
		}

		private void PostSet_IdagenteMg17(int value)
		{
			if (value != 0   )
			{
				// Mirrors PostSet_CodiceAgente: the code field is refreshed without events or a
				// second round of hooks.
				this._codiceAgente=this.GetCodiceAgenteFromID(value);	
			}

			return;			
		}
		
		private int GetIDAgenteFromCodice(string value)
		{
			// Each lookup builds its own factory and service and disposes the service afterwards,
			// so every effective change of code or ID costs a service call.
			SolraDex.AlyCE.Biz.IBizFactory factory = new SolraDex.AlyCE.Biz.BizFactory();   
			SolraDex.Alyante.MG_Documenti.IDocumentoTestataAgentiService service = factory.CreateService<IDocumentoTestataAgentiService>();
			int res=service.GetIDAgenteFromCodice(value);
			((IDisposable)service).Dispose();
			return res;
		}
		
		private string GetCodiceAgenteFromID(int value)
		{
			SolraDex.AlyCE.Biz.IBizFactory factory = new SolraDex.AlyCE.Biz.BizFactory();   
			SolraDex.Alyante.MG_Documenti.IDocumentoTestataAgentiService service = factory.CreateService<IDocumentoTestataAgentiService>();
			string res=service.GetCodiceAgenteFromID(value);
			((IDisposable)service).Dispose();
			return res;
		}
	}
}
