/*
 * Models one analytic account configuration row whose identity is the pair CodicePc01 and Prog,
 * with constants naming its table columns and its property names. Setters raise change
 * notifications. When the row has a parent group, CodicePc01 is read from the parent's "Codice"
 * value rather than the local field, and assigning a parent copies that value in. A nested key
 * class mirrors the two identity properties and routes reads and writes through its owning entity
 * when it has one, so key and entity stay in step. Equality and hashing use the same two
 * properties, plus an optional extension hook.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;

namespace SolraDex.Alyante.CI_TabelleModulo {
	[DataContract(IsReference = true)]
	[MetadataType(typeof(ConfigContoAnaliticoCI_Validations))]
	public class ConfigContoAnaliticoCI : BaseEntity, IConfigContoAnaliticoContract, IEntityWithTypedKey<ConfigContoAnaliticoCI.ConfigContoAnaliticoCIKey> {


		#region Static Statements

		/// <summary>
		/// Database column names for the table named in TableName, one per persistent property.
		/// </summary>
		public static class DatabaseInformations {

			public const string TableName = "PC02_CONFIGPDC";

			public const string CodicePc01 = "PC02_CODICE_PC01";
			public const string Dimensione = "PC02_DIMENSIONE";
			public const string IdmediaCg99 = "PC02_IDMEDIA_CG99";
			public const string IndNatura = "PC02_INDNATURA";
			public const string Prog = "PC02_PROG";

		}

		/// <summary>
		/// Property names used in change notifications and lookups. Parent is the navigation
		/// property, so it has no column in DatabaseInformations.
		/// </summary>
		public static class Informations {

			public const string EntityName = "ConfigContoAnaliticoCI";

			public const string EntitySetName = "ConfigContoAnaliticoCISet";

			public const string CodicePc01 = "CodicePc01"; //Obbligatorio - PK
			public const string Dimensione = "Dimensione";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndNatura = "IndNatura";
			public const string Prog = "Prog"; //Obbligatorio - PK
			public const string Parent = "Parent";
		}

		/// <summary>
		/// Registers the validations metadata type with TypeDescriptor once, before the type is
		/// first used, so the attributes declared on ConfigContoAnaliticoCI_Validations are
		/// reported for this class.
		/// </summary>
		static ConfigContoAnaliticoCI() {

			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(
					typeof(ConfigContoAnaliticoCI), typeof(ConfigContoAnaliticoCI_Validations)),
					typeof(ConfigContoAnaliticoCI)
			);
		}

		#endregion

		#region Private Fields

		private decimal _codicePc01;
		private decimal _dimensione;
		private Nullable<decimal> _idmediaCg99;
		private decimal _indNatura;
		private decimal _prog;

		#endregion

		#region Extended Properties

		/// <summary>
		/// Aggregation Convenience property
		/// </summary>		
		public decimal CodiceGruppo {
			get { return CodicePc01; }
		}

		/// <summary>
		/// Aggregation Convenience property
		/// </summary>
		public decimal Progressivo {
			get { return Prog; }
		}

		public int Size {
			// Convert.ToInt32 rounds a decimal to the nearest integer, with ties going to the even
			// value, so 10 gives 10 and 2.5 gives 2.
			get { return Convert.ToInt32(Dimensione); }
		}

		public bool IsNumeric {
			// Only 0 counts as numeric; 1 or any other value reads as non-numeric.
			get { return IndNatura == 0; }
		}

		#endregion

		#region Persistent Properties

		/// <summary>
		/// Codice determinante automatico di registrazione.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(3, 0)]
		internal decimal CodicePc01 {
			get {
				// With a parent, the local field is ignored. The value is unboxed straight to
				// decimal, so the parent's "Codice" must hold a boxed decimal.
				if (Parent == null)
					return _codicePc01;
				else {
					return (decimal)Parent.GetPropertyValue("Codice");
				}
			}
			private set {
				// Compares against the stored field, not the getter, so with a parent this checks
				// the local copy.
				if (!object.Equals(value, _codicePc01)) {
					// Only a row without a parent raises notifications and updates the key. With a
					// parent the field is stored silently, since the getter reports the parent's
					// code anyway.
					if (Parent == null) {
						this.OnPropertyChanging("CodicePc01");
						_codicePc01 = value;
						//CurrentKey
						this.CurrentKey.CodicePc01 = value;
						this.OnPropertyChanged("CodicePc01");
					} else {
						_codicePc01 = value;
					}
				}
			}
		}

		/// <summary>
		/// Dimensione in caratteri del conto analitico.<br/>
		/// Durata variabile da vedere in S201.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2,0)]
		public decimal Dimensione {
			get { return _dimensione; }
			set {
				if (!object.Equals(value, _dimensione)) {
					this.OnPropertyChanging("Dimensione");
					_dimensione = value;
					this.OnPropertyChanged("Dimensione");
				}
			}
		}


		/// <summary>
		/// Id esportazione automatica contabilizzazione CG daMedia a altri outsourcers.<br/>
		/// Durata variabile da vedere in S201.
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99 {
			get { return _idmediaCg99; }
			set {
				if (!object.Equals(value, _idmediaCg99)) {
					this.OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}


		/// <summary>
		/// Natura del conto analitico.
		/// <br/>0 - Numerico
		/// <br/>1 - Alfabetico
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndNatura {
			get { return _indNatura; }
			set {
				if (!object.Equals(value, _indNatura)) {
					this.OnPropertyChanging("IndNatura");
					_indNatura = value;
					this.OnPropertyChanged("IndNatura");
				}
			}
		}


		/// <summary>
		/// Sequenza a partire da 1.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Prog {
			get { return _prog; }
			set {
				if (!object.Equals(value, _prog)) {
					this.OnPropertyChanging("Prog");
					_prog = value;
					this.OnPropertyChanged("Prog");
				}
			}
		}

		#endregion

		#region Parent Navigation Property

		[DataMember]
		public GruppoContoAnaliticoCI Parent {
			// Yields null when there is no parent entity or it is not a GruppoContoAnaliticoCI.
			get { return ((IEntity)this).ParentEntity as GruppoContoAnaliticoCI; }
			internal set {
				if (!object.Equals(value, ((IEntity)this).ParentEntity)) {
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// Clearing the parent keeps the last copied code in _codicePc01, so the getter
					// falls back to it.
					if (value != null) {
						// Parent is already set here, so the private setter takes its silent
						// branch and no CodicePc01 notification is raised.
						CodicePc01 = (decimal)Parent.GetPropertyValue("Codice");
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}

		#endregion

		#region Defaults and Behaviors

		#region Equality Members

		public override bool Equals(object obj) {

			// The identity check below reads CodicePc01 through its getter, so two rows under
			// parents with the same "Codice" compare equal on that part.
			if (!base.Equals(obj)) return false;
			ConfigContoAnaliticoCI other = (ConfigContoAnaliticoCI)obj;
			/* Identity part */
			if (
				!object.Equals(this.CodicePc01, other.CodicePc01) ||
				!object.Equals(this.Prog, other.Prog)
			) return false;

			bool customCheck = this.CustomEqualityEvaluationForAddedItems(other);
			if (!customCheck) return false;

			var listner = this as ICanExtendEntityEquals<ConfigContoAnaliticoCI>;
			if (listner == null)
				return true;
			else
				return listner.ExtendEquals(other);
		}

		public override int GetHashCode() {
			// Built from the same two properties as Equals, so rows that are equal hash alike as
			// long as the extension hook is consistent with ExtendEquals.
			int hsCode = this.CodicePc01.GetHashCode() ^ this.Prog.GetHashCode();
			var listner = this as ICanExtendEntityEquals<ConfigContoAnaliticoCI>;
			if (listner == null)
				return hsCode;
			else
				return hsCode ^ listner.ExtendGetHashCode();
		}

		public static bool operator ==(ConfigContoAnaliticoCI obj, ConfigContoAnaliticoCI other) {

			// Two nulls are equal, and null against non-null is unequal; only then does Equals
			// run.
			if (object.ReferenceEquals(obj, null))
				return object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static bool operator !=(ConfigContoAnaliticoCI obj, ConfigContoAnaliticoCI other) {
			return !(obj == other);
		}

		#endregion

		#region Key
		[DataContract(IsReference = true)]
		public class ConfigContoAnaliticoCIKey: BaseKey {

			private decimal _codicePc01;
			private decimal _prog;

			public ConfigContoAnaliticoCIKey() : base() {
			}

			public ConfigContoAnaliticoCIKey(ConfigContoAnaliticoCI currentEntity) : base(currentEntity) {
			}

			#region Key Properties

			/// <summary>
			/// Codice determinante automatico di registrazione.
			/// </summary>
			[DataMember]
			public decimal CodicePc01 {
				get {
					// An owned key reads live values from its entity, including a CodicePc01
					// resolved from the parent.
					if (this.EntityOwner != null) {
						return ((ConfigContoAnaliticoCI)this.EntityOwner).CodicePc01;
					} 
					return _codicePc01;
				}
				set {
					// The local field is set even when owned, so the key keeps the value if it
					// later loses its owner.
					_codicePc01 = value;
					if (this.EntityOwner != null) {
						((ConfigContoAnaliticoCI)this.EntityOwner).CodicePc01 = value;
					}
				}
			}


			/// <summary>
			/// Sequenza a partire da 1.
			/// </summary>
			[DataMember]
			public decimal Prog {
				get {
					if (this.EntityOwner != null) {
						return ((ConfigContoAnaliticoCI)this.EntityOwner).Prog;
					} 
					return _prog;
				}
				set {
					// When owned, the write is forwarded to the entity's Prog; that setter does
					// not touch the key, so no loop arises.
					_prog = value;
					if (this.EntityOwner != null) {
						((ConfigContoAnaliticoCI)this.EntityOwner).Prog = value;
					}
				}
			}

			#endregion
		}

		#endregion

		/// <summary>
		/// Returns a key with no owning entity, whose values live in its own fields.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new ConfigContoAnaliticoCIKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity) {
			// The cast throws InvalidCastException if currentEntity is a different entity type.
			return new ConfigContoAnaliticoCIKey((ConfigContoAnaliticoCI)currentEntity);
		}

		public new ConfigContoAnaliticoCIKey CurrentKey {
			// Hides the base CurrentKey with the typed key, casting whatever key the base
			// interface holds.
			get { return (ConfigContoAnaliticoCIKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion
	}

}
