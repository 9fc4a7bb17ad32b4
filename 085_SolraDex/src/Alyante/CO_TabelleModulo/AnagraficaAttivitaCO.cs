/*
 * Models one row of table CG96_ANAGATTIVITA: an activity identified by the pair CodAttivita plus
 * DittaCg18. It carries nine nullable dates, numeric flags and indicators, a description and an
 * ATECO code. Each setter raises OnPropertyChanging and OnPropertyChanged around the write, and
 * only when the value changes. CodiceCg6a has a private setter, and in this class only the
 * CodAteco relation setter writes it, copying the related Codice or clearing it. Equality, hashing
 * and the nested key use the two key fields, and the key reads through to its owning entity when
 * it has one.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	/// <summary>
	/// Classe che rappresenta un item della collection AnagraficaAttivitaCOSet
	/// </summary>
	[MetadataType(typeof(AnagraficaAttivitaCO_Validations))]
	[DataContract(IsReference = true)]
	public class AnagraficaAttivitaCO : BaseEntity, IEntityWithTypedKey<AnagraficaAttivitaCO.AnagraficaAttivitaCOKey>
	{
		static AnagraficaAttivitaCO()
		{
			// Makes the validation attributes declared on AnagraficaAttivitaCO_Validations visible
			// through TypeDescriptor for this type. It runs once, before the type is first used.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaAttivitaCO), typeof(AnagraficaAttivitaCO_Validations)), typeof(AnagraficaAttivitaCO));
		}
		
		public AnagraficaAttivitaCO()
			: base()
		{
		}
		
		#region Properties
		
		/// <summary>
		/// Nullable and not Mandatory; WellFormedNumber(4, 0) is the only constraint declared.
		/// </summary>
		private decimal? _annoliq;
		[DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Annoliq
		{
			get
			{
				return _annoliq;
			}
			set
			{
				// object.Equals on nullable values boxes null to a null reference. So null to null
				// raises nothing, while null to a number, or back, raises both events.
				if (!object.Equals(value, _annoliq))
				{
					OnPropertyChanging("Annoliq");
					_annoliq = value;
					OnPropertyChanged("Annoliq");
				}
			}
		}
		
		/// <summary>
		/// First half of the key; Equals, GetHashCode and the key class all read it.
		/// </summary>
		private decimal _codAttivita;
		/// <summary>
		/// Codice dell'attività.
		/// </summary>
		[Mandatory]
		[WellFormedNumber(5, 0)]
		[DataMember]
		public decimal CodAttivita
		{
			get
			{
				return _codAttivita;
			}
			set
			{
				if (!object.Equals(value, _codAttivita))
				{
					OnPropertyChanging("CodAttivita");
					_codAttivita = value;
					OnPropertyChanged("CodAttivita");
				}
			}
		}
		
		/// <summary>
		/// Internal with a private setter, so code outside this class changes the value by
		/// assigning CodAteco. DataMember still applies, since DataContractSerializer includes
		/// non-public members that carry the attribute.
		/// </summary>
		private string _codiceCg6a;
		/// <summary>
		/// Codice ATECO dell'attività.
		/// </summary>
		[MaxTextLength(6)]
		[DataMember]
		internal string CodiceCg6a
		{
			get
			{
				return _codiceCg6a;
			}
			private set
			{
				if (!object.Equals(value, _codiceCg6a))
				{
					OnPropertyChanging("CodiceCg6a");
					_codiceCg6a = value;
					OnPropertyChanged("CodiceCg6a");
				}
			}
		}
		
		/// <summary>
		/// First of nine nullable DateTime properties that share the same setter pattern and
		/// declare no validation attribute, so any date or null is accepted.
		/// </summary>
		private DateTime? _datastpliqiva;
		[DataMember]
		public DateTime? Datastpliqiva
		{
			get
			{
				return _datastpliqiva;
			}
			set
			{
				// DateTime equality compares ticks only. A value that differs just in DateTimeKind
				// therefore raises no change events, and the old Kind is kept.
				if (!object.Equals(value, _datastpliqiva))
				{
					OnPropertyChanging("Datastpliqiva");
					_datastpliqiva = value;
					OnPropertyChanged("Datastpliqiva");
				}
			}
		}
		
		private DateTime? _datastpplafon;
		[DataMember]
		public DateTime? Datastpplafon
		{
			get
			{
				return _datastpplafon;
			}
			set
			{
				if (!object.Equals(value, _datastpplafon))
				{
					OnPropertyChanging("Datastpplafon");
					_datastpplafon = value;
					OnPropertyChanged("Datastpplafon");
				}
			}
		}
		
		private DateTime? _datastpregacq;
		[DataMember]
		public DateTime? Datastpregacq
		{
			get
			{
				return _datastpregacq;
			}
			set
			{
				if (!object.Equals(value, _datastpregacq))
				{
					OnPropertyChanging("Datastpregacq");
					_datastpregacq = value;
					OnPropertyChanged("Datastpregacq");
				}
			}
		}
		
		private DateTime? _datastpregacqglob;
		[DataMember]
		public DateTime? Datastpregacqglob
		{
			get
			{
				return _datastpregacqglob;
			}
			set
			{
				if (!object.Equals(value, _datastpregacqglob))
				{
					OnPropertyChanging("Datastpregacqglob");
					_datastpregacqglob = value;
					OnPropertyChanged("Datastpregacqglob");
				}
			}
		}
		
		private DateTime? _datastpregcor;
		[DataMember]
		public DateTime? Datastpregcor
		{
			get
			{
				return _datastpregcor;
			}
			set
			{
				if (!object.Equals(value, _datastpregcor))
				{
					OnPropertyChanging("Datastpregcor");
					_datastpregcor = value;
					OnPropertyChanged("Datastpregcor");
				}
			}
		}
		
		private DateTime? _datastpregrie;
		[DataMember]
		public DateTime? Datastpregrie
		{
			get
			{
				return _datastpregrie;
			}
			set
			{
				if (!object.Equals(value, _datastpregrie))
				{
					OnPropertyChanging("Datastpregrie");
					_datastpregrie = value;
					OnPropertyChanged("Datastpregrie");
				}
			}
		}
		
		private DateTime? _datastpregunicanal;
		[DataMember]
		public DateTime? Datastpregunicanal
		{
			get
			{
				return _datastpregunicanal;
			}
			set
			{
				if (!object.Equals(value, _datastpregunicanal))
				{
					OnPropertyChanging("Datastpregunicanal");
					_datastpregunicanal = value;
					OnPropertyChanged("Datastpregunicanal");
				}
			}
		}
		
		private DateTime? _datastpregven;
		[DataMember]
		public DateTime? Datastpregven
		{
			get
			{
				return _datastpregven;
			}
			set
			{
				if (!object.Equals(value, _datastpregven))
				{
					OnPropertyChanging("Datastpregven");
					_datastpregven = value;
					OnPropertyChanged("Datastpregven");
				}
			}
		}
		
		private DateTime? _datastpregvenglob;
		[DataMember]
		public DateTime? Datastpregvenglob
		{
			get
			{
				return _datastpregvenglob;
			}
			set
			{
				if (!object.Equals(value, _datastpregvenglob))
				{
					OnPropertyChanging("Datastpregvenglob");
					_datastpregvenglob = value;
					OnPropertyChanged("Datastpregvenglob");
				}
			}
		}
		
		/// <summary>
		/// Allows up to 1024 characters; the only other text here, CodiceCg6a, allows 6.
		/// </summary>
		private string _descrattivita;
		/// <summary>
		/// Descrizione dell'attività eseguita.
		/// </summary>
		[MaxTextLength(1024)]
		[DataMember]
		public string Descrattivita
		{
			get
			{
				return _descrattivita;
			}
			set
			{
				if (!object.Equals(value, _descrattivita))
				{
					OnPropertyChanging("Descrattivita");
					_descrattivita = value;
					OnPropertyChanged("Descrattivita");
				}
			}
		}
		
		/// <summary>
		/// Second half of the key, with the same Mandatory and WellFormedNumber(5, 0) constraints
		/// as CodAttivita.
		/// </summary>
		private decimal _dittaCg18;
		[Mandatory]
		[WellFormedNumber(5, 0)]
		[DataMember]
		public decimal DittaCg18
		{
			get
			{
				return _dittaCg18;
			}
			set
			{
				if (!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		/// <summary>
		/// Declared WellFormedNumber(1, 0) and Mandatory. As a non-nullable decimal it starts at 0
		/// on a new entity.
		/// </summary>
		private decimal _flgIvaedit;
		/// <summary>
		/// Determina sulle liquidazioni se si fa ricorso alla lettura del dettaglio Iva (per le merci registrate mediante documenti interni).
		/// </summary>
		[Mandatory]
		[WellFormedNumber(1, 0)]
		[DataMember]
		public decimal FlgIvaedit
		{
			get
			{
				return _flgIvaedit;
			}
			set
			{
				if (!object.Equals(value, _flgIvaedit))
				{
					OnPropertyChanging("FlgIvaedit");
					_flgIvaedit = value;
					OnPropertyChanged("FlgIvaedit");
				}
			}
		}
		
		/// <summary>
		/// IndAgric and IndCatpart share WellFormedNumber(2, 0) and Mandatory; both start at 0.
		/// </summary>
		private decimal _indAgric;
		[Mandatory]
		[WellFormedNumber(2, 0)]
		[DataMember]
		public decimal IndAgric
		{
			get
			{
				return _indAgric;
			}
			set
			{
				if (!object.Equals(value, _indAgric))
				{
					OnPropertyChanging("IndAgric");
					_indAgric = value;
					OnPropertyChanged("IndAgric");
				}
			}
		}
		
		private decimal _indCatpart;
		[Mandatory]
		[WellFormedNumber(2, 0)]
		[DataMember]
		public decimal IndCatpart
		{
			get
			{
				return _indCatpart;
			}
			set
			{
				if (!object.Equals(value, _indCatpart))
				{
					OnPropertyChanging("IndCatpart");
					_indCatpart = value;
					OnPropertyChanged("IndCatpart");
				}
			}
		}
		
		/// <summary>
		/// A byte rather than a decimal, so its range of 0 to 255 comes from the type and no
		/// WellFormedNumber attribute is declared.
		/// </summary>
		private byte _indRegimefiscale;
		/// <summary>
		/// Indicatore del regime fiscale prevalente che caratterizza l&apos;attività.
		/// </summary>
		[Mandatory]
		[DataMember]
		public byte IndRegimefiscale
		{
			get
			{
				return _indRegimefiscale;
			}
			set
			{
				if (!object.Equals(value, _indRegimefiscale))
				{
					OnPropertyChanging("IndRegimefiscale");
					_indRegimefiscale = value;
					OnPropertyChanged("IndRegimefiscale");
				}
			}
		}
	
		#region External properties
		
		
		/// <summary>
		/// No Mandatory attribute, so the relation may be null; setting it to null also clears
		/// CodiceCg6a.
		/// </summary>
		private CodiceAtecoCO _codAteco;
		/// <summary>
		/// CodiceAtecoCO
		/// </summary>
		[ExternalRelation]
		[DataMember]
		public CodiceAtecoCO CodAteco
		{
			get
			{
				return _codAteco;
			}
			set
			{
				if (!object.Equals(value, _codAteco))
				{
					OnPropertyChanging("CodAteco");
					// The field is written before Codice is read back from it. The CodiceCg6a
					// change events fire inside this property's changing and changed pair.
					_codAteco = value;
					if (value != null)
					{
						// The string cast accepts a null return but throws InvalidCastException
						// for any other type.
						this.CodiceCg6a = (string)this.CodAteco.GetPropertyValue("Codice");
					}
					else
					{
						this.CodiceCg6a = null;
					}
					OnPropertyChanged("CodAteco");
				}
			}
		}
		
		public void SetExternal_CodAteco_FromKey(CodiceAtecoCO.CodiceAtecoCOKey externalKey)
		{
			// The name passed must equal the property name CodAteco, which is also exposed as
			// Informations.CodAteco.
			this.LoadExternal("CodAteco", externalKey);
		}
		#endregion
		#endregion
		
		/// <summary>
		/// Typed view over the base key. It throws InvalidCastException if the stored key is of
		/// another type.
		/// </summary>
		new public AnagraficaAttivitaCO.AnagraficaAttivitaCOKey CurrentKey
		{
			get
			{
				return (AnagraficaAttivitaCO.AnagraficaAttivitaCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		#region Equality
		
		public override bool Equals(object obj)
		{
			// The cast below needs base.Equals to have returned false for null and for other
			// types; otherwise it throws InvalidCastException.
			if (!base.Equals(obj))
				return false;
			AnagraficaAttivitaCO other = (AnagraficaAttivitaCO)obj;
			// Only CodAttivita and DittaCg18 decide equality, so two rows that differ only in
			// dates or Descrattivita are equal.
			if (!object.Equals(this.CodAttivita, other.CodAttivita))
				return false;
			if (!object.Equals(this.DittaCg18, other.DittaCg18))
				return false;
			// Base-class check, run after the key comparison and before any extension hook.
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			// test for the CanExtend
			ICanExtendEntityEquals<AnagraficaAttivitaCO> currentAsSpecifiedEntity = this as ICanExtendEntityEquals<AnagraficaAttivitaCO>;
			// When this instance does not implement ICanExtendEntityEquals, matching keys and the
			// base checks are enough.
			if (currentAsSpecifiedEntity == null)
				return true;
			return currentAsSpecifiedEntity.ExtendEquals(other);
		}
		
		public override int GetHashCode()
		{
			int hashCode = 0;
			// XOR of the two key hashes: CodAttivita 3 with DittaCg18 3 hashes to 0, and 3/7
			// collides with 7/3. Editing a key field while the entity is in a hashed collection
			// changes its hash.
			hashCode = hashCode ^ this.CodAttivita.GetHashCode();
			hashCode = hashCode ^ this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<AnagraficaAttivitaCO> currentAsSpecifiedEntity = this as ICanExtendEntityEquals<AnagraficaAttivitaCO>;
			if (currentAsSpecifiedEntity == null)
				return hashCode;
			// The extension hash is XORed in only when the extension equality hook exists, which
			// keeps hashing consistent with Equals.
			return hashCode ^ currentAsSpecifiedEntity.ExtendGetHashCode();
		}
		
		public static bool operator ==(AnagraficaAttivitaCO obj, AnagraficaAttivitaCO other)
		{
			// Casting to object keeps the null tests from re-entering this operator. Both null
			// gives true and exactly one null gives false.
			return (object)obj != null ? obj.Equals(other) : (object)other == null;
		}
		
		public static bool operator !=(AnagraficaAttivitaCO obj, AnagraficaAttivitaCO other)
		{
			return !(obj == other);
		}
		
		#endregion
		
		#region Key Management
		
		public override IEntityKey CreateKey()
		{
			return new AnagraficaAttivitaCO.AnagraficaAttivitaCOKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Throws InvalidCastException if currentEntity is not an AnagraficaAttivitaCO.
			return new AnagraficaAttivitaCO.AnagraficaAttivitaCOKey((AnagraficaAttivitaCO)currentEntity);
		}
		
		[DataContract(IsReference = true)]
		public class AnagraficaAttivitaCOKey : BaseKey
		{
			/// <summary>
			/// Stored key values, returned only while EntityOwner is null.
			/// </summary>
			private decimal _codAttivita;
			private decimal _dittaCg18;
		
			public AnagraficaAttivitaCOKey()
				: base()
			{
			}
			
			public AnagraficaAttivitaCOKey(AnagraficaAttivitaCO currentEntity)
				: base(currentEntity)
			{
			}
			
			#region Properties
			
			/// <summary>
			/// Codice dell'attività.
			/// </summary>
			[DataMember]
			public decimal CodAttivita
			{
				get
				{
					// With an owner, the key reports the entity's live CodAttivita, not the stored
					// field.
					if (EntityOwner != null)
					{
						return ((AnagraficaAttivitaCO)EntityOwner).CodAttivita;
					}
					return this._codAttivita;
				}
				set
				{
					// Writes the stored field and, if there is an owner, the entity too, which
					// raises the entity's change events when the value differs.
					this._codAttivita = value;
					if (EntityOwner != null)
					{
						((AnagraficaAttivitaCO)EntityOwner).CodAttivita = value;
					}
				}
			}

			/// <summary>
			/// DittaCg18 follows the same read-through and write-both rule as CodAttivita.
			/// </summary>
			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((AnagraficaAttivitaCO)EntityOwner).DittaCg18;
					}
					return this._dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (EntityOwner != null)
					{
						((AnagraficaAttivitaCO)EntityOwner).DittaCg18 = value;
					}
				}
			}
			#endregion
		}
		
		#endregion
		
		#region DatabaseInformations
		
		/// <summary>
		/// Informazioni sulla tabella e le colonne del database
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Nome della tabella: CG96_ANAGATTIVITA
			/// </summary>
			public const string TableName = "CG96_ANAGATTIVITA";
			/// <summary>
			/// Annoliq and the undocumented constants below map to columns that carry the table's
			/// CG96_ prefix.
			/// </summary>
			public const string Annoliq = "CG96_ANNOLIQ";
			/// <summary>
			/// Codice dell'attività.
			/// </summary>
			public const string CodAttivita = "CG96_CODATTIVITA";
			/// <summary>
			/// Codice ATECO dell'attività.
			/// </summary>
			public const string CodiceCg6a = "CG96_CODICE_CG6A";
			/// <summary>
			/// One column per nullable date property, each matched by the constant's member name.
			/// </summary>
			public const string Datastpliqiva = "CG96_DATASTPLIQIVA";
			public const string Datastpplafon = "CG96_DATASTPPLAFON";
			public const string Datastpregacq = "CG96_DATASTPREGACQ";
			public const string Datastpregacqglob = "CG96_DATASTPREGACQGLOB";
			public const string Datastpregcor = "CG96_DATASTPREGCOR";
			public const string Datastpregrie = "CG96_DATASTPREGRIE";
			public const string Datastpregunicanal = "CG96_DATASTPREGUNICANAL";
			public const string Datastpregven = "CG96_DATASTPREGVEN";
			public const string Datastpregvenglob = "CG96_DATASTPREGVENGLOB";
			/// <summary>
			/// Descrizione dell'attività eseguita.
			/// </summary>
			public const string Descrattivita = "CG96_DESCRATTIVITA";
			public const string DittaCg18 = "CG96_DITTA_CG18";
			/// <summary>
			/// Determina sulle liquidazioni se si fa ricorso alla lettura del dettaglio Iva (per le merci registrate mediante documenti interni).
			/// </summary>
			public const string FlgIvaedit = "CG96_FLGIVAEDIT";
			public const string IndAgric = "CG96_INDAGRIC";
			public const string IndCatpart = "CG96_INDCATPART";
			/// <summary>
			/// Indicatore del regime fiscale prevalente che caratterizza l&apos;attività.
			/// </summary>
			public const string IndRegimefiscale = "CG96_INDREGIMEFISCALE";
		}
		#endregion
		
		#region Informations
		
		/// <summary>
		/// Informazioni di Entity
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Nome dell'Entity: AnagraficaAttivitaCO
			/// </summary>
			public const string EntityName = "AnagraficaAttivitaCO";
			
			/// <summary>
			/// Nome del EntitySet: AnagraficaAttivitaCOSet
			/// </summary>
			public const string EntitySetName = "AnagraficaAttivitaCOSet";
			
			#region Properties
			
			/// <summary>
			/// Property-name strings equal to the member names, matching the literals passed to
			/// OnPropertyChanging and OnPropertyChanged.
			/// </summary>
			public const string Annoliq = "Annoliq";
			
			/// <summary>
			/// Codice dell'attività.
			/// </summary>
			public const string CodAttivita = "CodAttivita";
			
			/// <summary>
			/// Codice ATECO dell'attività.
			/// </summary>
			public const string CodiceCg6a = "CodiceCg6a";
			
			public const string Datastpliqiva = "Datastpliqiva";
			
			public const string Datastpplafon = "Datastpplafon";
			
			public const string Datastpregacq = "Datastpregacq";
			
			public const string Datastpregacqglob = "Datastpregacqglob";
			
			public const string Datastpregcor = "Datastpregcor";
			
			public const string Datastpregrie = "Datastpregrie";
			
			public const string Datastpregunicanal = "Datastpregunicanal";
			
			public const string Datastpregven = "Datastpregven";
			
			public const string Datastpregvenglob = "Datastpregvenglob";
			
			/// <summary>
			/// Descrizione dell'attività eseguita.
			/// </summary>
			public const string Descrattivita = "Descrattivita";
			
			/// <summary>
			/// DittaCg18, a key field, has no summary here or on the property.
			/// </summary>
			public const string DittaCg18 = "DittaCg18";
			
			/// <summary>
			/// Determina sulle liquidazioni se si fa ricorso alla lettura del dettaglio Iva (per le merci registrate mediante documenti interni).
			/// </summary>
			public const string FlgIvaedit = "FlgIvaedit";
			
			public const string IndAgric = "IndAgric";
			
			public const string IndCatpart = "IndCatpart";
			
			/// <summary>
			/// Indicatore del regime fiscale prevalente che caratterizza l&apos;attività.
			/// </summary>
			public const string IndRegimefiscale = "IndRegimefiscale";
			#endregion
			
			#region Navigation Properties
			
			/// <summary>
			/// CodiceAtecoCO
			/// </summary>
			public const string CodAteco = "CodAteco";
			#endregion
		}
		#endregion
	}
}
