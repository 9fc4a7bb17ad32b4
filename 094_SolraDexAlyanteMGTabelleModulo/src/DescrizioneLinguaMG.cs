/*
 * Holds one language-specific description row, keyed by Iddeslin, with nested constants for its
 * table and column names and for its property names. Each property setter raises change
 * notifications only when the new value differs. Assigning LinguaCO copies that entity's CodLingua
 * into CodLinguaMg52, whose setter is private. The nested key class reads and writes through its
 * owning entity when it has one. Equality and hashing both rest on Iddeslin plus an optional
 * extension hook.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo {
	/// <summary>
	/// There are no comments for DescrizioneLinguaMG in the schema.
	/// </summary>
	[MetadataType(typeof(DescrizioneLinguaMG_Validations))]
	[DataContractAttribute(IsReference = true)]
	public class DescrizioneLinguaMG : BaseEntity, IEntityWithTypedKey<DescrizioneLinguaMG.DescrizioneLinguaMGKey> {
		#region [ Class Constructor ]
		
		/// <summary>
		/// Registers DescrizioneLinguaMG_Validations as the metadata source for this type, so
		/// attributes declared there are seen through TypeDescriptor; it runs once, before the type
		/// is first used.
		/// </summary>
		static DescrizioneLinguaMG() {
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneLinguaMG), typeof(DescrizioneLinguaMG_Validations)),
				typeof(DescrizioneLinguaMG));
		}
		
		public DescrizioneLinguaMG() {
		}
		#endregion
		#region [ Public Properties ]
		
		/// <summary>
		/// There are no comments for CodLinguaMg52 in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(4)]
		[Mandatory()]
		internal string CodLinguaMg52 {
			get {
				return this._codLinguaMg52;
			}
			// Only the LinguaCO setter assigns this inside the class, so the language code changes
			// only together with the relation.
			private set {
				// The equality guard suppresses notifications for unchanged values; Changing fires
				// before the field is written and Changed after.
				if ((object.Equals(value, this._codLinguaMg52) == false)) {
					this.OnPropertyChanging("CodLinguaMg52");
					this._codLinguaMg52 = value;
					this.OnPropertyChanged("CodLinguaMg52");
				}
			}
		}

		/// <summary>
		/// There are no comments for Descrizione in the schema.
		/// </summary>
		[DataMember()]
		[MaxTextLength(4000)]
		[Mandatory()]
		public string Descrizione {
			get {
				return this._descrizione;
			}
			set {
				if ((object.Equals(value, this._descrizione) == false)) {
					this.OnPropertyChanging("Descrizione");
					this._descrizione = value;
					this.OnPropertyChanged("Descrizione");
				}
			}
		}

		/// <summary>
		/// There are no comments for Iddeslin in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public int Iddeslin {
			get {
				return this._iddeslin;
			}
			set {
				if ((object.Equals(value, this._iddeslin) == false)) {
					this.OnPropertyChanging("Iddeslin");
					this._iddeslin = value;
					this.OnPropertyChanged("Iddeslin");
				}
			}
		}

		/// <summary>
		/// There are no comments for Idprov in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public int Idprov {
			get {
				return this._idprov;
			}
			set {
				if ((object.Equals(value, this._idprov) == false)) {
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}

		/// <summary>
		/// There are no comments for ProvidFw4a in the schema.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(4, 0)]
		public decimal ProvidFw4a {
			get {
				return this._providFw4a;
			}
			set {
				if ((object.Equals(value, this._providFw4a) == false)) {
					this.OnPropertyChanging("ProvidFw4a");
					this._providFw4a = value;
					this.OnPropertyChanged("ProvidFw4a");
				}
			}
		}

		public DescrizioneLinguaMGKey CurrentKey { get { return (DescrizioneLinguaMGKey)((IEntityWithKey)this).CurrentKey; } }
		/// <summary>
		/// There are no comments for LinguaCO in the schema.
		/// </summary>
		[DataMember()]
		[ExternalRelation()]
		[Mandatory()]
		public LinguaCO LinguaCO {
			get {
				return this._linguaCO;
			}
			set {
				if ((object.Equals(value, this._linguaCO) == false)) {
					this.OnPropertyChanging("LinguaCO");
					this._linguaCO = value;
					if (value != null) {
						this.CodLinguaMg52 = ((string)((BaseEntity)this.LinguaCO).GetPropertyValue("CodLingua"));
					}
					else {
						// Clearing the relation also clears the copied code, so the two are never
						// left pointing at different languages.
						this.CodLinguaMg52 = null;
					}
					this.OnPropertyChanged("LinguaCO");
				}
			}
		}

		/// <summary>
		/// Sets the <see cref="LinguaCO"/> entity from external key.
		/// </summary>
		public void SetExternal_LinguaCO_FromKey(LinguaCO.LinguaCOKey externalKey) {
			// The name passed must match the LinguaCO property name; the loading itself is done by
			// the base class.
			base.LoadExternal("LinguaCO", externalKey);
		}
		#endregion
		#region [ Public Methods ]
		public override bool Equals(object obj) {
			if (!base.Equals(obj))
				return false;
			// The cast relies on base.Equals having already returned true for obj.
			var other = (DescrizioneLinguaMG)obj;
			// Identity is Iddeslin only, so two rows with the same Iddeslin but different
			// Descrizione compare equal unless the extension hook decides otherwise.
			if (!object.Equals(this.Iddeslin, other.Iddeslin))
				return false;
			
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			var partialExtensionHandler = this as ICanExtendEntityEquals<DescrizioneLinguaMG>;
			if (partialExtensionHandler == null)
				return true;
			return partialExtensionHandler.ExtendEquals(other);
		}

		/// <summary>
		/// Mirrors Equals by hashing only Iddeslin, so equal entities hash alike; for example,
		/// Iddeslin 42 gives 42 when no extension handler is present.
		/// </summary>
		public override int GetHashCode() {
			int hashCode =
				Iddeslin.GetHashCode();
			var partialExtensionHandler = this as ICanExtendEntityEquals<DescrizioneLinguaMG>;
			if (partialExtensionHandler == null)
				return hashCode;
			return hashCode ^ partialExtensionHandler.ExtendGetHashCode();
		}

		public static bool operator ==(DescrizioneLinguaMG obj, DescrizioneLinguaMG other) {
			// Casting to object avoids calling this operator recursively: null == null is true,
			// and null compared with an instance is false.
			return ((object)obj == null) ? ((object)other == null) : obj.Equals(other);
		}
		
		public static bool operator !=(DescrizioneLinguaMG obj, DescrizioneLinguaMG other) {
			return !(obj == other);
		}

		#endregion
		#region [ Public Methods ]
		
		/// <summary>
		/// A key made without an entity has no owner and keeps its values in its own fields.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new DescrizioneLinguaMGKey();
		}
		
		/// <summary>
		/// A key made with an entity is bound to that owner, and its Iddeslin then tracks the
		/// entity.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new DescrizioneLinguaMGKey(((DescrizioneLinguaMG)currentEntity));
		}
		#endregion
		#region [ Key Class ]
		
		[DataContractAttribute(IsReference = true)]
		public class DescrizioneLinguaMGKey : BaseKey {
			private int _iddeslin;
			
			public DescrizioneLinguaMGKey() {}

			public DescrizioneLinguaMGKey(DescrizioneLinguaMG currentEntity) : base(currentEntity) {}

			[DataMember()]
			public int Iddeslin {
				get {
					// An owned key reads the live value from the entity, so a later change to the
					// entity's Iddeslin is reflected here.
					if (base.EntityOwner != null) {
						return ((DescrizioneLinguaMG)base.EntityOwner).Iddeslin;
					}
					else {
						return this._iddeslin;
					}
				}
				set {
					// The value is stored locally and also pushed to the owner, so the key stays
					// consistent if it is later detached.
					this._iddeslin = value;
					if (base.EntityOwner != null) {
						((DescrizioneLinguaMG)base.EntityOwner).Iddeslin = value;
					}
				}
			}
		}
		#endregion
		#region [ Database Informations ]
		
		/// <summary>
		/// Each column name pairs with the property of the same name in Informations.
		/// </summary>
		public static class DatabaseInformations {
			public const string
				TableName = "MG0S_DESLINGUA",
				CodLinguaMg52 = "MG0S_CODLINGUA_MG52",
				Descrizione = "MG0S_DESCRIZIONE",
				Iddeslin = "MG0S_IDDESLIN",
				Idprov = "MG0S_IDPROV",
				ProvidFw4a = "MG0S_PROVID_FW4A";
		}
		#endregion
		#region [ Entity Informations ]
		
		public static class Informations {
			public const string
				EntityName = "DescrizioneLinguaMG",
				EntitySetName = "DescrizioneLinguaMGSet",
				CodLinguaMg52 = "CodLinguaMg52",
				Descrizione = "Descrizione",
				Iddeslin = "Iddeslin",
				Idprov = "Idprov",
				ProvidFw4a = "ProvidFw4a",
				LinguaCO = "LinguaCO";
		}
		#endregion
		#region [ Private Fields ]
		private string _codLinguaMg52;
		private string _descrizione;
		private int _iddeslin;
		private int _idprov;
		private decimal _providFw4a;
		private LinguaCO _linguaCO;
		#endregion
	}
}
