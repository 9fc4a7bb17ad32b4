/*
 * Defines an entity with a code, a description and a set of per-language descriptions, plus a
 * nested key type and name constants. Assigning a new Descr also pushes it into DescrizioniLingua
 * through DescrizioniLinguaMGHelper, using the current Idprov and IdEntityWithDescriptions.
 * Identity rests on Codice alone: Equals, GetHashCode and the key class all use it. The key reads
 * and writes Codice through its owning entity when it has one, so key and entity stay in step.
 */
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

	[MetadataType(typeof(AspettoBeneMG_Validations))]
	[DataContractAttribute(IsReference = true)]
	public class AspettoBeneMG : BaseEntity, IEntityWithTypedKey<AspettoBeneMG.AspettoBeneMGKey>
	{
		private string _codice;
		private string _descr;
		private Nullable<int> _idEntityWithDescriptions;
		private Nullable<decimal> _idmediaCg99;
		private int _idprov;
		private DescrizioneLinguaMGSet _descrizioniLingua;

		/// <summary>
		/// Runs inside the Descr setter after the field is stored and before OnPropertyChanged, so
		/// it reads whatever Idprov holds at that moment; set Idprov before Descr for it to take
		/// effect.
		/// </summary>
		private void PostSet_Descr(string value)
		{
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, false);
		}

		/// <summary>
		/// Registers AspettoBeneMG_Validations as the metadata source, so TypeDescriptor-based
		/// consumers see the validation attributes declared there.
		/// </summary>
		static AspettoBeneMG() {
			TypeDescriptionProvider provider = new AssociatedMetadataTypeTypeDescriptionProvider(typeof (AspettoBeneMG), typeof (AspettoBeneMG_Validations));
			TypeDescriptor.AddProviderTransparent(provider, typeof (AspettoBeneMG));
		}

		/// <summary>
		/// Writes the field directly, so no change events fire; the collection then goes through
		/// the internal setter, which registers it as a child collection.
		/// </summary>
		public AspettoBeneMG() {
			this._idEntityWithDescriptions = 1007;
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
		}
		/// <summary>
		/// Codice dell'aspetto del bene
		/// </summary>
		[MaxTextLength(3)]
		[DataMember]
		[Mandatory]
		public string Codice {
			get { return _codice; }
			set {
				// Only a real change raises Changing/Changed; assigning the same value does
				// nothing.
				if( !object.Equals(value, _codice) )
				{
				    OnPropertyChanging("Codice");
				    _codice = value;
				    OnPropertyChanged("Codice");
				}
			}
		}

		/// <summary>
		/// Descrizione dell'aspetto del bene
		/// </summary>
		[DataMember]
		[MaxTextLength(80)]
		public string Descr {
			get { return _descr; }
			set {
				// PostSet_Descr runs only on a real change, so reassigning the same text leaves
				// the language descriptions untouched.
				if( !object.Equals(value, _descr) )
				{
				    OnPropertyChanging("Descr");
				    _descr = value;
				    PostSet_Descr(value);
				    OnPropertyChanged("Descr");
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

		public AspettoBeneMGKey CurrentKey {
			get { return (AspettoBeneMGKey) ((IEntityWithKey) this).CurrentKey; }
		}

		[InternalMultipleRelation]
		[DataMember]
		public DescrizioneLinguaMGSet DescrizioniLingua {
		    // The getter never returns null: a missing collection is created and registered as a
		    // child on first access.
		    get
			{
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
					// The old collection is detached before the new one is registered, so the base
					// entity does not track both.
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
		#region Equals & HashCode

		/// <summary>
		/// After base.Equals passes, Codice is the only own property compared, followed by the base
		/// check on added items and, if this instance implements ICanExtendEntityEquals, its extra
		/// comparison.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj)) return false;
			AspettoBeneMG other = (AspettoBeneMG) obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			
			var extendEquals = this as ICanExtendEntityEquals<AspettoBeneMG>;
			if (extendEquals == null) return true;

            return extendEquals.ExtendEquals(other);    
		}
		
		public override int GetHashCode()
		{
			// Uses Codice only, with null giving 0, matching the fields Equals compares; the
			// extension hash is XORed in when present.
			int hash = (this.Codice != null ? this.Codice.GetHashCode() : 0);		

			var extendEquals = this as ICanExtendEntityEquals<AspettoBeneMG>;
			if (extendEquals == null) return hash;
			
			return hash ^ extendEquals.ExtendGetHashCode();
		}
		
		public static bool operator ==(AspettoBeneMG obj, AspettoBeneMG other)
		{
			// A null left operand gives true only when the right is also null; otherwise the
			// result comes from Equals.
			return ((object)obj == null ? (object)other == null : obj.Equals(other));
		}

		public static bool operator !=(AspettoBeneMG obj, AspettoBeneMG other)
		{
			return !(obj == other);
		}

		#endregion Equals & HashCode

		public override IEntityKey CreateKey()
		{
			return new AspettoBeneMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AspettoBeneMGKey((AspettoBeneMG) currentEntity);
		}

		[DataContractAttribute(IsReference = true)]
		public class AspettoBeneMGKey : BaseKey
		{
			private string _codice;

			public AspettoBeneMGKey()
			{	
			} 

			public AspettoBeneMGKey(AspettoBeneMG currentEntity): 
					base(currentEntity) { }
				
			/// <summary>
			/// Codice dell'aspetto del bene
			/// </summary>
			[DataMember]
			public string Codice {
				// When attached to an entity, the key reflects the entity's live Codice and
				// ignores its own field.
				get { 
					if (EntityOwner != null)
					{
						return ((AspettoBeneMG) EntityOwner).Codice;
					}
					return _codice;
				}
				set
				{
					// The value is always kept locally and, when attached, also written to the
					// entity, whose setter raises the change events.
					_codice = value;
					if (this.EntityOwner != null)
					{
						((AspettoBeneMG) EntityOwner).Codice = value;
					}
				}
			}
		
		
		}
		/// <summary>
		/// Maps the table and its columns to persisted properties; IdEntityWithDescriptions and
		/// DescrizioniLingua have no column here.
		/// </summary>
		public static class DatabaseInformations {
			public const string TableName = "MG99_ASPBENI";
			public const string Codice = "MG99_CODICE";
			public const string Descr = "MG99_DESCR";
			public const string IdmediaCg99 = "MG99_IDMEDIA_CG99";
			public const string Idprov = "MG99_IDPROV";
		}
		
		/// <summary>
		/// Property-name strings matching the public members, e.g. for use with change
		/// notifications or metadata lookups.
		/// </summary>
		public static class Informations {
			public const string EntityName = "AspettoBeneMG";
			public const string EntitySetName = "AspettoBeneMGSet";
			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
	}
}
