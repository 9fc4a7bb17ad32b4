/* DEFINIZIONE OGGETTI ENTITA' */

namespace SolraDex.Alyante.FW_TabelleModulo {
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	
	
	/// <summary>
	/// Entity with a string key Arg, a description and a byte Order; equality and hashing rest on
	/// Arg alone, and the nested key type reads Arg through the owning entity when one is attached.
	/// </summary>
	[DataContractAttribute(IsReference=true)]
	[MetadataTypeAttribute(typeof(ArgomentoBaseEventoGestionaleFW_Validations))]
	public class ArgomentoBaseEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey> {
		
		private string _arg;

		private string _descr;

		private byte _order;

		
		/// <summary>
		/// Runs once per type, before first use, and registers
		/// ArgomentoBaseEventoGestionaleFW_Validations with TypeDescriptor, so attribute lookups
		/// made through TypeDescriptor on this type also see the attributes declared on that
		/// metadata class.
		/// </summary>
		static ArgomentoBaseEventoGestionaleFW() {
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ArgomentoBaseEventoGestionaleFW), typeof(ArgomentoBaseEventoGestionaleFW_Validations)), typeof(ArgomentoBaseEventoGestionaleFW));
		}
		
		public ArgomentoBaseEventoGestionaleFW() {
		}

		[DataMemberAttribute()]
		[MandatoryAttribute()]
		[MaxTextLengthAttribute(10)]
		public string Arg {
			get {
				return this._arg;
			}
			// Change notifications fire only when the value differs by object.Equals, so assigning
			// the same string again raises neither OnPropertyChanging nor OnPropertyChanged.
			set {
				if ((object.Equals(value, this._arg) != true)) {
					this.OnPropertyChanging("Arg");
					this._arg = value;
					this.OnPropertyChanged("Arg");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MandatoryAttribute()]
		[MaxTextLengthAttribute(50)]
		public string Descr {
			get {
				return this._descr;
			}
			set {
				if ((object.Equals(value, this._descr) != true)) {
					this.OnPropertyChanging("Descr");
					this._descr = value;
					this.OnPropertyChanged("Descr");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MandatoryAttribute()]
		public byte Order {
			get {
				return this._order;
			}
			set {
				if ((object.Equals(value, this._order) != true)) {
					this.OnPropertyChanging("Order");
					this._order = value;
					this.OnPropertyChanged("Order");
				}
			}
		}
		
		public ArgomentoBaseEventoGestionaleFWKey CurrentKey {
			get {
				return ((ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// Two instances match only if base.Equals accepts them, their Arg values are equal (two
		/// null Args count as equal), the added-items check passes and, when this type implements
		/// ICanExtendEntityEquals, ExtendEquals agrees; Descr and Order never take part.
		/// </summary>
		public override bool Equals(object obj) {
			if ((base.Equals(obj) != true)) {
				return false;
			}
			ArgomentoBaseEventoGestionaleFW other = ((ArgomentoBaseEventoGestionaleFW)(obj));
			if ((object.Equals(this.Arg, other.Arg) != true)) {
				return false;
			}
			if ((this.CustomEqualityEvaluationForAddedItems(other) != true)) {
				return false;
			}
			ICanExtendEntityEquals<ArgomentoBaseEventoGestionaleFW> me = (this as ICanExtendEntityEquals<ArgomentoBaseEventoGestionaleFW>);
			if ((me == null)) {
				return true;
			}
			return me.ExtendEquals(other);
		}
		
		/// <summary>
		/// Follows Equals: a null Arg hashes to 0, otherwise to Arg's string hash, which is XORed
		/// with ExtendGetHashCode only when the extension interface is implemented.
		/// </summary>
		public override int GetHashCode() {
			int hash1 = (this.Arg != null ? this.Arg.GetHashCode() : 0);
			ICanExtendEntityEquals<ArgomentoBaseEventoGestionaleFW> me = (this as ICanExtendEntityEquals<ArgomentoBaseEventoGestionaleFW>);
			if ((me == null)) {
				return hash1;
			}
			return (hash1 ^ me.ExtendGetHashCode());
		}
		
		/// <summary>
		/// The casts to object keep the null checks from calling this operator again; null == null
		/// is true, null on the left against an instance is false, and otherwise the result is
		/// obj.Equals(other).
		/// </summary>
		public static bool operator ==(ArgomentoBaseEventoGestionaleFW obj, ArgomentoBaseEventoGestionaleFW other) {
			if ((((object)(obj)) != null)) {
				return obj.Equals(other);
			}
			return (((object)(other)) == null);
		}
		
		public static bool operator !=(ArgomentoBaseEventoGestionaleFW obj, ArgomentoBaseEventoGestionaleFW other) {
			return (obj == other) == false;
		}
		
		public override IEntityKey CreateKey() {
			return new ArgomentoBaseEventoGestionaleFWKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new ArgomentoBaseEventoGestionaleFWKey(((SolraDex.Alyante.FW_TabelleModulo.ArgomentoBaseEventoGestionaleFW)(currentEntity)));
		}
		
		[DataContractAttribute(IsReference=true)]
		public class ArgomentoBaseEventoGestionaleFWKey : BaseKey {

			private string _arg;
		
			public ArgomentoBaseEventoGestionaleFWKey() {
			}
			
			public ArgomentoBaseEventoGestionaleFWKey(SolraDex.Alyante.FW_TabelleModulo.ArgomentoBaseEventoGestionaleFW currentEntity) : 
					base(currentEntity) {
			}

			[DataMemberAttribute()]
			public string Arg {
				// While attached to an entity, the key reads Arg live from it, so later changes to
				// the entity's Arg show through; a detached key returns its own stored copy.
				get {
					if ((this.EntityOwner != null)) {
						return ((SolraDex.Alyante.FW_TabelleModulo.ArgomentoBaseEventoGestionaleFW)(((BaseEntity)(this.EntityOwner)))).Arg;
					}
					return this._arg;
				}
				// Writes the local copy and, when attached, the entity's Arg too, which raises the
				// entity's notifications; a value set directly on the entity is never copied into
				// _arg.
				set {
					this._arg = value;
					if ((this.EntityOwner != null)) {
						((SolraDex.Alyante.FW_TabelleModulo.ArgomentoBaseEventoGestionaleFW)(((BaseEntity)(this.EntityOwner)))).Arg = value;
					}
				}
			}
		}
		
		/// <summary>
		/// Property names as strings, the same ones passed to OnPropertyChanging and
		/// OnPropertyChanged above.
		/// </summary>
		public static class Informations {
			
			public const string EntityName = "ArgomentoBaseEventoGestionaleFW";
			
			public const string EntitySetName = "ArgomentoBaseEventoGestionaleFWSet";
			
			public const string Arg = "Arg";
			
			public const string Descr = "Descr";
			
			public const string Order = "Order";
		}
		
		/// <summary>
		/// Table and column names backing this entity, one column per property.
		/// </summary>
		public static class DatabaseInformations {
			
			public const string TableName = "FW8M_MONARGBASE";
			
			public const string Arg = "FW8M_ARG";
			
			public const string Descr = "FW8M_DESCR";
			
			public const string Order = "FW8M_ORDER";
		}
	}
}
