using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData.Aspects;
using System.ComponentModel.DataAnnotations;
using System.Linq.Expressions;

namespace SolraDex.Alyante.MG_TabelleModulo
{

	/// <summary>
	/// Sales area that sits under a MacroAreaMG parent. Its key has four parts: CodiceAreaMG,
	/// DittaCg18, MacroareaMg07 and TipocfMg07. Three of these come from the parent whenever a
	/// parent is attached.
	/// </summary>
	[MetadataType(typeof(AreaMG_Validations))]
	[DataContractAttribute(IsReference = true)]
	public class AreaMG : BaseEntity, IEntityWithTypedKey<AreaMG.AreaMGKey>
	{
		private string _codiceAreaMG;
		private string _descrarea;
		private decimal _dittaCg18;
		private Nullable<int> _idEntityWithDescriptions;
		private Nullable<decimal> _idmediaCg99;
		private int _idprov;
		private string _macroareaMg07;
		private decimal _tipocfMg07;
		private DescrizioneLinguaMGSet _descrizioniLingua;
		private ZonaMGSet _zone;

		private void PostSet_Descrarea(string value)
		{
			// Passes the current Idprov, so set Idprov before Descrarea or the description is
			// stored under the previous language.
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
		}

		/// <summary>
		/// Registers AreaMG_Validations as the metadata source, so TypeDescriptor-based validation
		/// also sees the attributes declared there.
		/// </summary>
		static AreaMG() {
			TypeDescriptionProvider provider = new AssociatedMetadataTypeTypeDescriptionProvider(typeof (AreaMG), typeof (AreaMG_Validations));
			TypeDescriptor.AddProviderTransparent(provider, typeof (AreaMG));
		}

		public AreaMG() {
			// Assigned to the field so that construction raises no change notification. The value
			// goes with every description written by PostSet_Descrarea.
			this._idEntityWithDescriptions = 1011;
			// Assigned through the property so that each set is registered as a child collection.
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
			this.Zone = new ZonaMGSet(this);
		}
		/// <summary>
		/// Abbreviazione area
		/// </summary>
		[MaxTextLength(3)]
		[DataMember]
		[Mandatory]
		public string CodiceAreaMG {
			get { return _codiceAreaMG; }
			internal set {
				if( !object.Equals(value, _codiceAreaMG) )
				{
				    OnPropertyChanging("CodiceAreaMG");
				    _codiceAreaMG = value;
				    OnPropertyChanged("CodiceAreaMG");
				}
			}
		}

		/// <summary>
		/// Descrizione area
		/// </summary>
		[MaxTextLength(30)]
		[DataMember]
		public string Descrarea {
			get { return _descrarea; }
			set {
				if( !object.Equals(value, _descrarea) )
				{
				    OnPropertyChanging("Descrarea");
				    _descrarea = value;
				    PostSet_Descrarea(value);
				    OnPropertyChanged("Descrarea");
				}
			}
		}

		/// <summary>
		/// Nota: questo con questo si può identificare la ditta di appartenenza
		/// ATTENZIONE, se si inserisce il campo in prima maschera non aggiornare la dimensione alla lunghezza dei campi
		///  CG99_NUM_IT_A e CG99_NUM_IT_D perchè il campo sugli stessi campi ha una richiesta di 10 caratteri.
		/// </summary>
		[WellFormedNumber(5, 0)]
		[DataMember]
		[Mandatory]
		internal decimal DittaCg18
		{
			get
			{
				decimal value;
				// With a parent attached, the parent's value wins and the local field is ignored.
				if (this.MacroAreaMGParent != null) {
			
				value = (decimal) this.MacroAreaMGParent.GetPropertyValue("DittaCg18");
					
					return (decimal) this.MacroAreaMGParent.GetPropertyValue("DittaCg18");
				}
				
				return _dittaCg18;
			}
			private set
			{
				// Notifies and updates the key only while there is no parent. If the key's owner
				// is this entity, the key setter writes back here. That repeat call sees an equal
				// value and takes the else branch, which ends the loop.
				if (!object.Equals(value, _dittaCg18) && this.MacroAreaMGParent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					CurrentKey.DittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
				else
				{
					// Stores the value silently. While a parent is attached, the getter never
					// reads it.
					_dittaCg18 = value;
				}
			}
		}

		/// <summary>
		/// auto
		/// </summary>
		[DataMember]
		public Nullable<int> IdEntityWithDescriptions {
			get { return _idEntityWithDescriptions; }
			private set {
				if( !object.Equals(value, _idEntityWithDescriptions) )
				{
				    OnPropertyChanging("IdEntityWithDescriptions");
				    _idEntityWithDescriptions = value;
				    OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}
		
		/// <summary>
		/// id media
		/// </summary>
		[WellFormedNumber(12, 0)]
		[DataMember]
		public Nullable<decimal> IdmediaCg99 {
			get { return _idmediaCg99; }
			set {
				if( !object.Equals(value, _idmediaCg99) )
				{
				    OnPropertyChanging("IdmediaCg99");
				    _idmediaCg99 = value;
				    OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		/// Lingua per le descrizioni
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		public int Idprov {
			get { return _idprov; }
			set {
				if( !object.Equals(value, _idprov) )
				{
				    OnPropertyChanging("Idprov");
				    _idprov = value;
				    OnPropertyChanged("Idprov");
				}
			}
		}

		/// <summary>
		/// Abbreviazione macroarea
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(3)]
		internal string MacroareaMg07
		{
			get
			{
				// Same rule as DittaCg18: the parent's CodiceMacroarea overrides the local field.
				if (this.MacroAreaMGParent != null) {
			
				var value = (string) this.MacroAreaMGParent.GetPropertyValue("CodiceMacroarea");
					
					return (string) this.MacroAreaMGParent.GetPropertyValue("CodiceMacroarea");
				}else{
					return _macroareaMg07;
				}
			}
			private set
			{
				// Same pattern as DittaCg18: the key is touched only when there is no parent.
				if (!object.Equals(value, _macroareaMg07) && this.MacroAreaMGParent == null)
				{
					OnPropertyChanging("MacroareaMg07");
					_macroareaMg07 = value;
					CurrentKey.MacroareaMg07 = value;
					OnPropertyChanged("MacroareaMg07");
				}
				else
				{
					_macroareaMg07 = value;
				}
			}
		}

		/// <summary>
		/// E' la stessa informazione contenuta nell'area di competenza ma viene riportata a questo livello per aumentare le prestazioni. N.B. Nonostante che la chiave di questa tabella sia  cg18_ditta=6 il tipo di contabiliatà non è "Analitica" (cgba likE C17_CO_TIPOS='1' per il piano dei conti) ma qualunque deve comunque essere lo stesso di quello riportato in ditte_cg alla chiave cg18_inditte e cg18_ditta  (cg18_inditte=4 e cg18_ditta=6).
		/// </summary>
		[Mandatory]
		[DataMember]
		[WellFormedNumber(1, 0)]
		internal decimal TipocfMg07
		{
			get
			{
				// The parent's Tipocf overrides the local field.
				if (this.MacroAreaMGParent != null) {
			
					decimal value = (decimal) this.MacroAreaMGParent.GetPropertyValue("Tipocf");
					
					return (decimal) this.MacroAreaMGParent.GetPropertyValue("Tipocf");
				}else{
					return _tipocfMg07;
				}

			}
			private set
			{
				if (!object.Equals(value, _tipocfMg07) && this.MacroAreaMGParent == null)
				{
					OnPropertyChanging("TipocfMg07");
					_tipocfMg07 = value;
					CurrentKey.TipocfMg07 = value;
					OnPropertyChanged("TipocfMg07");
				}
				else
				{
					_tipocfMg07 = value;
				}
			}
		}

		public AreaMGKey CurrentKey {
			get { return (AreaMGKey) ((IEntityWithKey) this).CurrentKey; }
		}

		[InternalMultipleRelation]
		[DataMember]
		public DescrizioneLinguaMGSet DescrizioniLingua {
		    get
			{
				// Data contract deserialization skips constructors, so the collection is created
				// lazily here and registered as a child.
				if( this._descrizioniLingua == null )
				{
					this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
					this.AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			}
		    internal set
			{
				if( !object.Equals(value, _descrizioniLingua) )
				{
				    OnPropertyChanging("DescrizioniLingua");
					// The old collection is unregistered before the new one is added, so the base
					// tracks only the current set.
					if( this._descrizioniLingua != null )
					{
				   		this.RemoveChildrenCollection(this._descrizioniLingua);
					}
				    _descrizioniLingua = value;
					this.AddChildrenCollection(this._descrizioniLingua);
				    OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		
		[DataMember]
		[InternalMultipleRelation]
		public ZonaMGSet Zone {
		    get
			{
				if( this._zone == null )
				{
					this._zone = new ZonaMGSet(this);
					this.AddChildrenCollection(this._zone);
				}
				return this._zone;
			}
			set {
				if( !object.Equals(value, _zone) )
				{
				    OnPropertyChanging("Zone");
					if( this._zone != null )
					{
				   		this.RemoveChildrenCollection(this._zone);
					}
				    _zone = value;
					this.AddChildrenCollection(this._zone);
				    OnPropertyChanged("Zone");
				}
			}
		}

		[DataMember]
		public MacroAreaMG MacroAreaMGParent {
			// Returns null when there is no parent or the parent is not a MacroAreaMG.
			get { return ((IEntity)this).ParentEntity as MacroAreaMG; }
			internal set {
				if( !object.Equals(value, ((IEntity)this).ParentEntity) )
				{
				    OnPropertyChanging("MacroAreaMGParent");
				    ((IEntity)this).ParentEntity = value;
					// ParentEntity is set first, so these setters find a parent and take their
					// silent branch. The fields are refreshed without notifications or key
					// updates. On detach, the fields keep the last copied values, and the getters
					// fall back to them.
					if (value != null) {
				    	MacroareaMg07 = (string) MacroAreaMGParent.GetPropertyValue("CodiceMacroarea");
				   		DittaCg18 = (decimal) MacroAreaMGParent.GetPropertyValue("DittaCg18");
				   		TipocfMg07 = (decimal) MacroAreaMGParent.GetPropertyValue("Tipocf");
				    }
				   OnPropertyChanged("MacroAreaMGParent");
				}
			}
		}
		#region Equals & HashCode

		public override bool Equals(object obj)
		{
			// The type check is left to base.Equals. The cast below requires obj to be an AreaMG
			// whenever base.Equals returns true.
			if (!base.Equals(obj)) return false;
			AreaMG other = (AreaMG) obj;
			if (!object.Equals(this.CodiceAreaMG, other.CodiceAreaMG) ||
				!object.Equals(this.DittaCg18, other.DittaCg18) ||
				!object.Equals(this.MacroareaMg07, other.MacroareaMg07) ||
				!object.Equals(this.TipocfMg07, other.TipocfMg07)) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			
			// An ExtendEquals implementation adds conditions, and GetHashCode mixes in
			// ExtendGetHashCode, so equal objects keep equal hashes.
			var extendEquals = this as ICanExtendEntityEquals<AreaMG>;
			if (extendEquals == null) return true;

            return extendEquals.ExtendEquals(other);    
		}
		
		public override int GetHashCode()
		{
			// XOR of the key parts, with null strings counting as 0. Swapping the values of
			// CodiceAreaMG and MacroareaMg07 gives the same hash.
			int hash = (this.CodiceAreaMG != null ? this.CodiceAreaMG.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode() ^ (this.MacroareaMg07 != null ? this.MacroareaMg07.GetHashCode() : 0) ^ this.TipocfMg07.GetHashCode();		

			var extendEquals = this as ICanExtendEntityEquals<AreaMG>;
			if (extendEquals == null) return hash;
			
			return hash ^ extendEquals.ExtendGetHashCode();
		}
		
		public static bool operator ==(AreaMG obj, AreaMG other)
		{
			// The casts to object avoid recursing into this operator. Two nulls are equal; null
			// against non-null is not.
			return ((object)obj == null ? (object)other == null : obj.Equals(other));
		}

		public static bool operator !=(AreaMG obj, AreaMG other)
		{
			return !(obj == other);
		}

		#endregion Equals & HashCode

		public override IEntityKey CreateKey()
		{
			return new AreaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AreaMGKey((AreaMG) currentEntity);
		}

		[DataContractAttribute(IsReference = true)]
		public class AreaMGKey : BaseKey
		{
			private string _codiceAreaMG;
			private decimal _dittaCg18;
			private string _macroareaMg07;
			private decimal _tipocfMg07;

			public AreaMGKey()
			{	
			} 

			public AreaMGKey(AreaMG currentEntity): 
					base(currentEntity) { }
				
			/// <summary>
			/// Abbreviazione area
			/// </summary>
			[DataMember]
			public string CodiceAreaMG {
				// While the key is attached to an entity, it reads the entity's live values. The
				// private field is used only when the key is detached.
				get { 
					if (EntityOwner != null)
					{
						return ((AreaMG) EntityOwner).CodiceAreaMG;
					}
					return _codiceAreaMG;
				}
				set
				{
					// The field is always kept, and the value is also pushed to the owner when
					// there is one.
					_codiceAreaMG = value;
					if (this.EntityOwner != null)
					{
						((AreaMG) EntityOwner).CodiceAreaMG = value;
					}
				}
			}
		
			/// <summary>
			/// Nota: questo con questo si può identificare la ditta di appartenenza
			/// ATTENZIONE, se si inserisce il campo in prima maschera non aggiornare la dimensione alla lunghezza dei campi
			///  CG99_NUM_IT_A e CG99_NUM_IT_D perchè il campo sugli stessi campi ha una richiesta di 10 caratteri.
			/// </summary>
			[DataMember]
			public decimal DittaCg18 {
				get { 
					if (EntityOwner != null)
					{
						return ((AreaMG) EntityOwner).DittaCg18;
					}
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if (this.EntityOwner != null)
					{
						((AreaMG) EntityOwner).DittaCg18 = value;
					}
				}
			}

			/// <summary>
			/// Abbreviazione macroarea
			/// </summary>
			[DataMember]
			public string MacroareaMg07 {
				get { 
					if (EntityOwner != null)
					{
						return ((AreaMG) EntityOwner).MacroareaMg07;
					}
					return _macroareaMg07;
				}
				set
				{
					_macroareaMg07 = value;
					if (this.EntityOwner != null)
					{
						((AreaMG) EntityOwner).MacroareaMg07 = value;
					}
				}
			}
		
			/// <summary>
			/// E' la stessa informazione contenuta nell'area di competenza ma viene riportata a questo livello per aumentare le prestazioni. N.B. Nonostante che la chiave di questa tabella sia  cg18_ditta=6 il tipo di contabiliatà non è "Analitica" (cgba likE C17_CO_TIPOS='1' per il piano dei conti) ma qualunque deve comunque essere lo stesso di quello riportato in ditte_cg alla chiave cg18_inditte e cg18_ditta  (cg18_inditte=4 e cg18_ditta=6).
			/// </summary>
			[DataMember]
			public decimal TipocfMg07 {
				get { 
					if (EntityOwner != null)
					{
						return ((AreaMG) EntityOwner).TipocfMg07;
					}
					return _tipocfMg07;
				}
				set
				{
					_tipocfMg07 = value;
					if (this.EntityOwner != null)
					{
						((AreaMG) EntityOwner).TipocfMg07 = value;
					}
				}
			}
		
		
		}
		/// <summary>
		/// Column names in MG08_AREE for each persisted property.
		/// </summary>
		public static class DatabaseInformations {
			public const string TableName = "MG08_AREE";
			public const string CodiceAreaMG = "MG08_AREA";
			public const string Descrarea = "MG08_DESCRAREA";
			public const string DittaCg18 = "MG08_DITTA_CG18";
			public const string IdmediaCg99 = "MG08_IDMEDIA_CG99";
			public const string Idprov = "MG08_IDPROV";
			public const string MacroareaMg07 = "MG08_MACROAREA_MG07";
			public const string TipocfMg07 = "MG08_TIPOCF_MG07";
		}
		
		/// <summary>
		/// Property names as used in change notifications. They must match the strings passed to
		/// OnPropertyChanging.
		/// </summary>
		public static class Informations {
			public const string EntityName = "AreaMG";
			public const string EntitySetName = "AreaMGSet";
			public const string CodiceAreaMG = "CodiceAreaMG";
			public const string Descrarea = "Descrarea";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string MacroareaMg07 = "MacroareaMg07";
			public const string TipocfMg07 = "TipocfMg07";
			public const string DescrizioniLingua = "DescrizioniLingua";
			public const string Zone = "Zone";
			public const string MacroAreaMGParent = "MacroAreaMGParent";
		}
	}
}
