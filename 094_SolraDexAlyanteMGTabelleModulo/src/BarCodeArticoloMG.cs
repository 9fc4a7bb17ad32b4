/*
 * Holds one barcode row of an article, with each property mapped to a column of the table named in
 * DatabaseInformations and raising change notifications when its value changes. CodArtMg66,
 * DittaCg18 and OpzioneMg5e follow the parent ArticoloMG: once Parent is set, the Parent setter
 * copies the parent's values into them and their getters read the parent from then on. Identity
 * rests on CodBarcode and DittaCg18, which Equals and GetHashCode compare and which the nested key
 * class exposes. Reads and writes on an owned key pass through to the entity. The static
 * constructor registers the validation metadata type with TypeDescriptor.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// The Barcodes Magazzino In collection
	/// </summary>
	[MetadataType(typeof(BarCodeArticoloMG_Validations))]
	[DataContract(IsReference=true)]
	public class BarCodeArticoloMG : BaseEntity, IEntityWithTypedKey<BarCodeArticoloMG.BarCodeArticoloMGKey>
	{
		#region Primitive Properties
		/// <summary>
		/// Backing field read only while Parent is null; once a parent is attached, the getter
		/// takes the parent's "CodiceArticoloMG" value instead.
		/// </summary>
		private  string _codArtMg66;
		
		/// <summary>
		/// Magazzino In:Codice Articolo:Codice Articolo
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(25)]
		public string CodArtMg66
		{
			get
			{
				// When attached, the parent's value always wins over the backing field. A value
				// written while attached is stored but not returned by reads.
				if (Parent != null)
				{
					return (string)Parent.GetPropertyValue("CodiceArticoloMG");
				}
				else
					return _codArtMg66;
			}
			set
			{
				// With a Parent set, the value is stored without OnPropertyChanging or
				// OnPropertyChanged, so listeners hear nothing. The Parent setter assigns this
				// property right after the parent is attached, so it takes this branch.
				if (!object.Equals(value, this._codArtMg66) && Parent == null)
				{
					this.OnPropertyChanging("CodArtMg66");
					this._codArtMg66 = value;
					this.OnPropertyChanged("CodArtMg66");
				}
				else
					this._codArtMg66 = value;
			}
		}
		
		private  string _codBarcode;
		
		/// <summary>
		/// Magazzino In:Barcodes:Barcode Articolo
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(40)]
		public string CodBarcode
		{
			// CodBarcode is one of the two identity fields, so changing it changes what Equals and
			// GetHashCode return for this instance.
			get { return _codBarcode; }
			set
			{
				if (!object.Equals(value, this._codBarcode))
				{
					this.OnPropertyChanging("CodBarcode");
					this._codBarcode = value;
					this.OnPropertyChanged("CodBarcode");
				}
			}
		}
		
		/// <summary>
		/// Internal with a private setter: outside the class it changes only through the Parent
		/// setter or through the nested key class. The key class can reach the private setter
		/// because it is nested.
		/// </summary>
		private  decimal _dittaCg18;
		
		/// <summary>
		/// (Magazzino In:Barcodes:Barcode Articolo)
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		internal decimal DittaCg18
		{
			get
			{
				if (Parent != null)
				{
					// The cast needs the parent's "Ditta" value to be a boxed decimal; any other
					// type makes the unboxing throw.
					return (decimal)Parent.GetPropertyValue("Ditta");
				}
				else
					return _dittaCg18;
			}
			private set
			{
				if (!object.Equals(value, this._dittaCg18) && Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					// Keeps CurrentKey in step with the field. If the key is owned by this entity,
					// its setter writes the value back here. By then the value is equal, so the
					// else branch just reassigns the field and the round trip ends.
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
				else
					this._dittaCg18 = value;
			}
		}
		
		/// <summary>
		/// This flag and the two after it are mandatory decimals limited by WellFormedNumber(1, 0).
		/// </summary>
		private  decimal _flgCheckdig;
		
		/// <summary>
		/// Magazzino In:Barcodes:Barcode valido con check digit
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgCheckdig
		{
			get { return _flgCheckdig; }
			set
			{
				if (!object.Equals(value, this._flgCheckdig))
				{
					this.OnPropertyChanging("FlgCheckdig");
					this._flgCheckdig = value;
					this.OnPropertyChanged("FlgCheckdig");
				}
			}
		}
		
		private  decimal _flgInviocas;
		
		/// <summary>
		/// Magazzino In:Barcodes:Indica se envia Invio Carrello-Supervisor in consultazione e pos.doc.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgInviocas
		{
			get { return _flgInviocas; }
			set
			{
				if (!object.Equals(value, this._flgInviocas))
				{
					this.OnPropertyChanging("FlgInviocas");
					this._flgInviocas = value;
					this.OnPropertyChanged("FlgInviocas");
				}
			}
		}
		
		private  decimal _flgStampa;
		
		/// <summary>
		/// Magazzino In:Barcodes:Indica se stampare l:etichetta
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgStampa
		{
			get { return _flgStampa; }
			set
			{
				if (!object.Equals(value, this._flgStampa))
				{
					this.OnPropertyChanging("FlgStampa");
					this._flgStampa = value;
					this.OnPropertyChanged("FlgStampa");
				}
			}
		}
		
		/// <summary>
		/// Nullable and not Mandatory, unlike most decimals here, so null is a legal value. The
		/// getter and setter use no parent lookup.
		/// </summary>
		private  decimal? _idmediaCg99;
		
		/// <summary>
		/// Magazzino In:Barcodes:Id. Modello Etichetta
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if (!object.Equals(value, this._idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		private  decimal _indProven;
		
		/// <summary>
		/// Magazzino In:Barcodes:Indica che il valore proviene dalla maschera di gestione Item EAN
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndProven
		{
			get { return _indProven; }
			set
			{
				if (!object.Equals(value, this._indProven))
				{
					this.OnPropertyChanging("IndProven");
					this._indProven = value;
					this.OnPropertyChanged("IndProven");
				}
			}
		}
		
		private  decimal _indTipogest;
		
		/// <summary>
		/// Magazzino In:Barcodes:Indica il tipo di utilizzo per i dati non presenti
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipogest
		{
			get { return _indTipogest; }
			set
			{
				if (!object.Equals(value, this._indTipogest))
				{
					this.OnPropertyChanging("IndTipogest");
					this._indTipogest = value;
					this.OnPropertyChanged("IndTipogest");
				}
			}
		}
		
		/// <summary>
		/// Nullable timestamp with no Mandatory or format attribute. It is set only through this
		/// property; nothing in this class fills it automatically.
		/// </summary>
		private  DateTime? _lastchange;
		
		/// <summary>
		/// Magazzino In:Barcodes:Data e ora ultima modifica
		/// </summary>
		[DataMember]
		public DateTime? Lastchange
		{
			get { return _lastchange; }
			set
			{
				if (!object.Equals(value, this._lastchange))
				{
					this.OnPropertyChanging("Lastchange");
					this._lastchange = value;
					this.OnPropertyChanged("Lastchange");
				}
			}
		}
		
		private  decimal? _numdec;
		
		/// <summary>
		/// Magazzino In:Barcodes:Numero decimali con i quali e' stato memorizzato il numero
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Numdec
		{
			get { return _numdec; }
			set
			{
				if (!object.Equals(value, this._numdec))
				{
					this.OnPropertyChanging("Numdec");
					this._numdec = value;
					this.OnPropertyChanged("Numdec");
				}
			}
		}
		
		private  decimal _numpzconf;
		
		/// <summary>
		/// Magazzino In:Barcodes:Quantita' della quale il codice e':x30' pezzi
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(9, 3)]
		public decimal Numpzconf
		{
			get { return _numpzconf; }
			set
			{
				if (!object.Equals(value, this._numpzconf))
				{
					this.OnPropertyChanging("Numpzconf");
					this._numpzconf = value;
					this.OnPropertyChanged("Numpzconf");
				}
			}
		}
		
		private  string _opzioneMg5e;
		
		/// <summary>
		/// Magazzino In:Codice Articolo:Codice Opzione
		/// </summary>
		[DataMember]
		[MaxTextLength(20)]
		public string OpzioneMg5e
		{
			get
			{
				if (Parent != null)
				{
					// Reads the parent property with the same name "OpzioneMg5e", while CodArtMg66
					// reads the parent's "CodiceArticoloMG". Renaming either parent property
					// breaks these lookups only at run time.
					return (string)Parent.GetPropertyValue("OpzioneMg5e");
				}
				else
					return _opzioneMg5e;
			}
			set
			{
				if (!object.Equals(value, this._opzioneMg5e) && Parent == null)
				{
					this.OnPropertyChanging("OpzioneMg5e");
					this._opzioneMg5e = value;
					this.OnPropertyChanged("OpzioneMg5e");
				}
				else
					this._opzioneMg5e = value;
			}
		}
		
		private  decimal? _progA;
		
		/// <summary>
		/// Magazzino In:Barcodes:Progressivo A barcode interno
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? ProgA
		{
			get { return _progA; }
			set
			{
				if (!object.Equals(value, this._progA))
				{
					this.OnPropertyChanging("ProgA");
					this._progA = value;
					this.OnPropertyChanged("ProgA");
				}
			}
		}
		
		private  decimal? _progDa;
		
		/// <summary>
		/// Magazzino In:Barcodes:Progressivo DA barcode interno
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? ProgDa
		{
			get { return _progDa; }
			set
			{
				if (!object.Equals(value, this._progDa))
				{
					this.OnPropertyChanging("ProgDa");
					this._progDa = value;
					this.OnPropertyChanged("ProgDa");
				}
			}
		}
		
		private  decimal _tipobarcodeMg4b;
		
		/// <summary>
		/// Magazzino In:Barcodes:Tipo barcode
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal TipobarcodeMg4b
		{
			get { return _tipobarcodeMg4b; }
			set
			{
				if (!object.Equals(value, this._tipobarcodeMg4b))
				{
					this.OnPropertyChanging("TipobarcodeMg4b");
					this._tipobarcodeMg4b = value;
					this.OnPropertyChanged("TipobarcodeMg4b");
				}
			}
		}
		#endregion

		#region Navigation Properties

		/// <summary>
		/// Casts the untyped key from IEntityWithKey. The cast holds because both CreateKey
		/// overrides below build a BarCodeArticoloMGKey.
		/// </summary>
		public BarCodeArticoloMGKey CurrentKey
		{
			get
			{
				return (BarCodeArticoloMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion

		#region Parent Properties

		/// <summary>
		/// Magazzino In:Codice Articolo
		/// </summary>
		[DataMember]
		public ArticoloMG Parent { get { return ((IEntity)this).ParentEntity as ArticoloMG; } internal set { if (!object.Equals(value, ((IEntity)this).ParentEntity)) { OnPropertyChanging("Parent"); ((IEntity)this).ParentEntity = value; if (value!=null) {CodArtMg66=(string)Parent.GetPropertyValue("CodiceArticoloMG"); DittaCg18=(decimal)Parent.GetPropertyValue("Ditta"); OpzioneMg5e=(string)Parent.GetPropertyValue("OpzioneMg5e"); }OnPropertyChanged("Parent"); } } }
		#endregion
		#region Methods

		#region Object Members
		
		public override bool Equals(object obj)
		{
			// Returns false at once when the base check fails. Only after it passes are the
			// identity fields compared.
			if(!base.Equals(obj))
				return false;
			// The direct cast throws InvalidCastException if base.Equals accepted an object of
			// another type.
			BarCodeArticoloMG cur= (BarCodeArticoloMG)obj;
			if (!object.Equals(this.CodBarcode, cur.CodBarcode)
             ||	 !object.Equals(this.DittaCg18, cur.DittaCg18))
				return false;
			// Identity fields alone are not enough. The base class's extra check for added items
			// and the optional ExtendEquals hook must also agree.
			if (!base.CustomEqualityEvaluationForAddedItems(cur))
				return false;
			var selfExtensible = this as ICanExtendEntityEquals<BarCodeArticoloMG>;
			return selfExtensible == null || selfExtensible.ExtendEquals(cur);
		}
		public override int GetHashCode()
		{
			// XORs the barcode hash with the Ditta hash, using 0 for a null barcode. With a null
			// barcode the result is just DittaCg18.GetHashCode(). The same two fields feed Equals,
			// so equal entities hash alike as long as ExtendGetHashCode is consistent.
			int hashcode=(CodBarcode != null? CodBarcode.GetHashCode():0) ^ DittaCg18.GetHashCode();
			var selfExtensible = this as ICanExtendEntityEquals<BarCodeArticoloMG>;
			return selfExtensible == null? hashcode : hashcode ^ selfExtensible.ExtendGetHashCode();
		}
		public static bool operator ==(BarCodeArticoloMG obj, BarCodeArticoloMG other)
		{
			// The casts to object stop this operator from calling itself. Two nulls are equal, a
			// single null is not, and otherwise Equals decides.
			return (object)obj == null? (object)other == null : obj.Equals(other);
		}
		public static bool operator !=(BarCodeArticoloMG obj, BarCodeArticoloMG other)
		{
			return !(obj==other);
		}
		#endregion
		#region Key Methods

		/// <summary>
		/// Builds a key with no owning entity, so its properties use only their own backing fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new BarCodeArticoloMGKey();
		}

		/// <summary>
		/// Builds a key bound to the given entity. Its getters then read the entity's current
		/// CodBarcode and DittaCg18.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new BarCodeArticoloMGKey((BarCodeArticoloMG)currentEntity);
		}

		/// <summary>
		/// The Barcodes Magazzino In typed EntityKey
		/// </summary>
		[DataContract(IsReference=true)]
		public class BarCodeArticoloMGKey : BaseKey
		{
		
			public BarCodeArticoloMGKey()
				: base()
			{
			}
			
			public BarCodeArticoloMGKey(BarCodeArticoloMG currentEntity)
				: base(currentEntity)
			{
			}
			
			/// <summary>
			/// Holds the value only for a key with no EntityOwner; with an owner, the getter
			/// ignores it.
			/// </summary>
			private string _codBarcode;
			[DataMember]
			public string CodBarcode
			{
				get
				{
					if (this.EntityOwner != null)
						return ((BarCodeArticoloMG)this.EntityOwner).CodBarcode;
					else
						return _codBarcode;
				}
				set
				{
					// Always stores the value locally first, then pushes it to the owning entity,
					// if any, through that entity's property setter, so change notifications fire
					// there.
					this._codBarcode = value;
					if (this.EntityOwner != null)
					{
						((BarCodeArticoloMG)this.EntityOwner).CodBarcode = value;
					}
				}
			}
			
			private decimal _dittaCg18;
			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((BarCodeArticoloMG)this.EntityOwner).DittaCg18;
					else
						return _dittaCg18;
				}
				set
				{
					// With an owner, this calls the entity's private DittaCg18 setter. When the
					// entity has a Parent, that setter takes its silent branch, and the getter
					// keeps returning the parent's Ditta.
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
					{
						((BarCodeArticoloMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
		}
		#endregion
		#endregion

		#region Informations

		/// <summary>
		/// Maps the table and each property to its column name. Every primitive property has an
		/// entry here.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "MG65_BARCODE";
			public const string CodArtMg66 = "MG65_CODART_MG66";
			public const string CodBarcode = "MG65_CODBARCODE";
			public const string DittaCg18 = "MG65_DITTA_CG18";
			public const string FlgCheckdig = "MG65_FLGCHECKDIG";
			public const string FlgInviocas = "MG65_FLGINVIOCAS";
			public const string FlgStampa = "MG65_FLGSTAMPA";
			public const string IdmediaCg99 = "MG65_IDMEDIA_CG99";
			public const string IndProven = "MG65_INDPROVEN";
			public const string IndTipogest = "MG65_INDTIPOGEST";
			public const string Lastchange = "MG65_LASTCHANGE";
			public const string Numdec = "MG65_NUMDEC";
			public const string Numpzconf = "MG65_NUMPZCONF";
			public const string OpzioneMg5e = "MG65_OPZIONE_MG5E";
			public const string ProgA = "MG65_PROGA";
			public const string ProgDa = "MG65_PROGDA";
			public const string TipobarcodeMg4b = "MG65_TIPOBARCODE_MG4B";
		}

		/// <summary>
		/// Property-name constants that match the strings passed to OnPropertyChanging and
		/// OnPropertyChanged, plus the entity and set names.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "BarCodeArticoloMG";
			public const string EntitySetName = "BarCodeArticoloMGSet";
			public const string CodArtMg66 = "CodArtMg66";
			public const string CodBarcode = "CodBarcode";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgCheckdig = "FlgCheckdig";
			public const string FlgInviocas = "FlgInviocas";
			public const string FlgStampa = "FlgStampa";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndProven = "IndProven";
			public const string IndTipogest = "IndTipogest";
			public const string Lastchange = "Lastchange";
			public const string Numdec = "Numdec";
			public const string Numpzconf = "Numpzconf";
			public const string OpzioneMg5e = "OpzioneMg5e";
			public const string ProgA = "ProgA";
			public const string ProgDa = "ProgDa";
			public const string TipobarcodeMg4b = "TipobarcodeMg4b";
			public const string Parent = "Parent";
		}
		#endregion

		/// <summary>
		/// Runs once before the type is first used. It registers the BarCodeArticoloMG_Validations
		/// metadata so TypeDescriptor-based consumers see its attributes on this class.
		/// </summary>
		static BarCodeArticoloMG()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
               new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(BarCodeArticoloMG), typeof(BarCodeArticoloMG_Validations)), typeof(BarCodeArticoloMG));
		}
	}
}
