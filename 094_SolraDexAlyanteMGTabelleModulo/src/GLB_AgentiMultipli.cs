/*
 * Represents one row of table MG1C_CLIFORAGEMUL, which links an AgenteMG and a ClienteFornitoreMG
 * under a DittaCg18 value and carries commission-related settings. Every property setter raises a
 * change notification pair only when the new value differs from the stored one. The four key
 * fields (AgenteMGMg17, CliforCg44, DittaCg18, TipocfCg44) have internal setters. They are
 * mirrored by the nested key class, which reads and writes through its owning entity when it has
 * one. Those four fields alone drive equality and hashing. Assigning the AgenteMG or CliFor
 * navigation property copies their identifiers into the key fields, or zeroes them on null.
 */
using System;

namespace SolraDex.Alyante.MG_TabelleModulo
{
		[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		[System.ComponentModel.DataAnnotations.MetadataType(typeof(AgentiMultipliMG_Validations))]
		public partial  class AgentiMultipliMG : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<AgentiMultipliMG.AgentiMultipliMGKey>
		{
				/// <summary>
				/// Registers the metadata provider so that TypeDescriptor-based consumers see the
				/// data-annotation attributes of AgentiMultipliMG_Validations as if they were
				/// declared on this type. This runs once, before the type is first used.
				/// </summary>
				static AgentiMultipliMG()
				{
						System.ComponentModel.TypeDescriptor.AddProviderTransparent(
						new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AgentiMultipliMG), typeof(AgentiMultipliMG_Validations)), typeof(AgentiMultipliMG));
				}
				/// <summary>
				/// Writes the backing fields directly, so no change notifications fire during
				/// construction.
				/// </summary>
				public AgentiMultipliMG()
				{
						_indModcalc = 0M;
						_regprov = 0M;
				}
		/// <summary>
		/// Key field. It is settable only inside the assembly: by the key class, by the AgenteMG
		/// navigation setter, or by other internal code.
		/// </summary>
		private System.Int32 _agenteMGMg17;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(4, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Int32 AgenteMGMg17
		{
				get
				{
						return _agenteMGMg17 ;
				}
				internal set
				{
						// object.Equals boxes both values and compares them by value. Reassigning
						// the current value, for example setting 5 when it is already 5, therefore
						// raises no events.
						if (!object.Equals(value, _agenteMGMg17))
						{
								OnPropertyChanging("AgenteMGMg17");
								_agenteMGMg17 = value;
								OnPropertyChanged("AgenteMGMg17");
						}
				}
		}
		private System.Decimal _cliforCg44;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(8, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal CliforCg44
		{
				get
				{
						return _cliforCg44 ;
				}
				internal set
				{
						if (!object.Equals(value, _cliforCg44))
						{
								OnPropertyChanging("CliforCg44");
								_cliforCg44 = value;
								OnPropertyChanged("CliforCg44");
						}
				}
		}
		/// <summary>
		/// Nullable and not marked Mandatory, so null is an accepted value here. object.Equals
		/// treats two nulls as equal, so setting null twice fires once.
		/// </summary>
		private System.Decimal? _codTabprov;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal? CodTabprov
		{
				get
				{
						return _codTabprov ;
				}
				set
				{
						if (!object.Equals(value, _codTabprov))
						{
								OnPropertyChanging("CodTabprov");
								_codTabprov = value;
								OnPropertyChanged("CodTabprov");
						}
				}
		}
		private System.Decimal _dittaCg18;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal DittaCg18
		{
				get
				{
						return _dittaCg18 ;
				}
				internal set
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
		/// Stored as a decimal but validated by FlagAttribute rather than by a digit count.
		/// </summary>
		private System.Decimal _flgAgerifer;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal FlgAgerifer
		{
				get
				{
						return _flgAgerifer ;
				}
				set
				{
						if (!object.Equals(value, _flgAgerifer))
						{
								OnPropertyChanging("FlgAgerifer");
								_flgAgerifer = value;
								OnPropertyChanged("FlgAgerifer");
						}
				}
		}
		private System.Decimal _flgRegart;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal FlgRegart
		{
				get
				{
						return _flgRegart ;
				}
				set
				{
						if (!object.Equals(value, _flgRegart))
						{
								OnPropertyChanging("FlgRegart");
								_flgRegart = value;
								OnPropertyChanged("FlgRegart");
						}
				}
		}
		/// <summary>
		/// Carries no validation attributes, so any long or null passes at this level.
		/// </summary>
		private System.Nullable<long> _idLp09;
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<long> IdLp09
		{
				get
				{
						return _idLp09 ;
				}
				set
				{
						if (!object.Equals(value, _idLp09))
						{
								OnPropertyChanging("IdLp09");
								_idLp09 = value;
								OnPropertyChanged("IdLp09");
						}
				}
		}
		/// <summary>
		/// Restricted by its attribute to the value range named "ModalitaCalcoloMG". It starts at 0
		/// from the constructor.
		/// </summary>
		private System.Decimal _indModcalc;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="ModalitaCalcoloMG")]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal IndModcalc
		{
				get
				{
						return _indModcalc ;
				}
				set
				{
						if (!object.Equals(value, _indModcalc))
						{
								OnPropertyChanging("IndModcalc");
								_indModcalc = value;
								OnPropertyChanged("IndModcalc");
						}
				}
		}
		private System.Decimal _perprov;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(6, 3)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal Perprov
		{
				get
				{
						return _perprov ;
				}
				set
				{
						// decimal.Equals ignores scale. Assigning 1.000M over a stored 1.0M counts
						// as no change, fires nothing, and keeps the old scale.
						if (!object.Equals(value, _perprov))
						{
								OnPropertyChanging("Perprov");
								_perprov = value;
								OnPropertyChanged("Perprov");
						}
				}
		}
		private System.Decimal _regprov;
		/// <summary>
		/// Restricted to the named range "RegimeProvvigioniMG". It starts at 0 from the
		/// constructor.
		/// </summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.RangeOfValuesAttribute(RangeName="RegimeProvvigioniMG")]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal Regprov
		{
				get
				{
						return _regprov ;
				}
				set
				{
						if (!object.Equals(value, _regprov))
						{
								OnPropertyChanging("Regprov");
								_regprov = value;
								OnPropertyChanged("Regprov");
						}
				}
		}
		private System.Decimal? _rigacolprov;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(2, 0)]
		public System.Decimal? Rigacolprov
		{
				get
				{
						return _rigacolprov ;
				}
				set
				{
						if (!object.Equals(value, _rigacolprov))
						{
								OnPropertyChanging("Rigacolprov");
								_rigacolprov = value;
								OnPropertyChanged("Rigacolprov");
						}
				}
		}
		private System.Decimal _tipocfCg44;
		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(1, 0)]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public System.Decimal TipocfCg44
		{
				get
				{
						return _tipocfCg44 ;
				}
				// Internal like the other key setters, so outside code changes it only through the
				// CliFor navigation property or the key object.
				internal set
				{
						if (!object.Equals(value, _tipocfCg44))
						{
								OnPropertyChanging("TipocfCg44");
								_tipocfCg44 = value;
								OnPropertyChanged("TipocfCg44");
						}
				}
		}
		/// <summary>
		/// Hides the base CurrentKey with a typed version. The cast throws InvalidCastException if
		/// the base key is not an AgentiMultipliMGKey.
		/// </summary>
		public new AgentiMultipliMG.AgentiMultipliMGKey CurrentKey
		{
				get
				{
						return (AgentiMultipliMG.AgentiMultipliMGKey)((SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey;
				}
		}
		[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public partial  class AgentiMultipliMGKey : SolraDex.AlyCE.DomainModel.BaseKey
		{
				/// <summary>
				/// A detached key: with no owner, its properties read and write only its own
				/// fields.
				/// </summary>
				public AgentiMultipliMGKey()
				{
				}
				/// <summary>
				/// Builds a key bound to an entity through the base constructor. When EntityOwner
				/// is set, the properties below forward reads and writes to that entity.
				/// </summary>
				public AgentiMultipliMGKey(AgentiMultipliMG currentEntity) : base(currentEntity)
				{
				}
		private System.Int32 _agenteMGMg17;
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Int32 AgenteMGMg17
		{
				// Prefers the owner's current value, so an attached key follows later changes to
				// the entity instead of a snapshot.
				get
				{
						if (this.EntityOwner != null)
						{
								return ((AgentiMultipliMG)this.EntityOwner).AgenteMGMg17;
						}
						return this._agenteMGMg17 ;
				}
				// Stores locally first, then pushes the value to the owner through its internal
				// setter. That setter fires change events only if the value actually differs.
				set
				{
						this._agenteMGMg17 = value;
						if (this.EntityOwner != null)
						{
								((AgentiMultipliMG)this.EntityOwner).AgenteMGMg17 = value;
						}
				}
		}
		private System.Decimal _cliforCg44;
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Decimal CliforCg44
		{
				get
				{
						if (this.EntityOwner != null)
						{
								return ((AgentiMultipliMG)this.EntityOwner).CliforCg44;
						}
						return this._cliforCg44 ;
				}
				set
				{
						this._cliforCg44 = value;
						if (this.EntityOwner != null)
						{
								((AgentiMultipliMG)this.EntityOwner).CliforCg44 = value;
						}
				}
		}
		private System.Decimal _dittaCg18;
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Decimal DittaCg18
		{
				get
				{
						if (this.EntityOwner != null)
						{
								return ((AgentiMultipliMG)this.EntityOwner).DittaCg18;
						}
						return this._dittaCg18 ;
				}
				set
				{
						this._dittaCg18 = value;
						if (this.EntityOwner != null)
						{
								((AgentiMultipliMG)this.EntityOwner).DittaCg18 = value;
						}
				}
		}
		private System.Decimal _tipocfCg44;
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Decimal TipocfCg44
		{
				get
				{
						if (this.EntityOwner != null)
						{
								return ((AgentiMultipliMG)this.EntityOwner).TipocfCg44;
						}
						return this._tipocfCg44 ;
				}
				set
				{
						this._tipocfCg44 = value;
						if (this.EntityOwner != null)
						{
								((AgentiMultipliMG)this.EntityOwner).TipocfCg44 = value;
						}
				}
		}
		}
		public static partial class DatabaseInformations
		{
				/// <summary>
				/// Physical table name. The constants below map each property to its column.
				/// </summary>
				public const System.String TableName = "MG1C_CLIFORAGEMUL";


				public const System.String AgenteMGMg17 = "MG1C_IDAGENTE_MG17";


				public const System.String CliforCg44 = "MG1C_CLIFOR_CG44";


				public const System.String CodTabprov = "MG1C_CODTABPROV";


				public const System.String DittaCg18 = "MG1C_DITTA_CG18";


				public const System.String FlgAgerifer = "MG1C_FLGAGERIFER";


				public const System.String FlgRegart = "MG1C_FLGREGART";


				public const System.String IdLp09 = "MG1C_ID_LP09";


				public const System.String IndModcalc = "MG1C_INDMODCALC";


				public const System.String Perprov = "MG1C_PERPROV";


				public const System.String Regprov = "MG1C_REGPROV";


				public const System.String Rigacolprov = "MG1C_RIGACOLPROV";


				public const System.String TipocfCg44 = "MG1C_TIPOCF_CG44";

		}


		public static partial class Informations
		{
				/// <summary>
				/// Entity and set names, plus property names as strings. They match the names
				/// passed to OnPropertyChanging, including the navigation properties AgenteMG and
				/// CliFor.
				/// </summary>
				public const System.String EntityName = "AgentiMultipliMG";


				public const System.String EntitySetName = "AgentiMultipliMGSet";


				public const System.String AgenteMGMg17 = "AgenteMGMg17";


				public const System.String CliforCg44 = "CliforCg44";


				public const System.String CodTabprov = "CodTabprov";


				public const System.String DittaCg18 = "DittaCg18";


				public const System.String FlgAgerifer = "FlgAgerifer";


				public const System.String FlgRegart = "FlgRegart";


				public const System.String IdLp09 = "IdLp09";


				public const System.String IndModcalc = "IndModcalc";


				public const System.String Perprov = "Perprov";


				public const System.String Regprov = "Regprov";


				public const System.String Rigacolprov = "Rigacolprov";


				public const System.String TipocfCg44 = "TipocfCg44";


				public const System.String AgenteMG = "AgenteMG";


				public const System.String CliFor = "CliFor";

		}


		/// <summary>
		/// Backing field for the related agent entity. Its identifier is copied into AgenteMGMg17
		/// by the setter below.
		/// </summary>
		private SolraDex.Alyante.MG_TabelleModulo.AgenteMG _agenteMG;


		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public SolraDex.Alyante.MG_TabelleModulo.AgenteMG AgenteMG
		{
				get
				{
						return _agenteMG ;
				}
				set
				{
						// Compares references or entity equality via object.Equals, so reassigning
						// an equal agent leaves AgenteMGMg17 untouched.
						if (!object.Equals(value, _agenteMG))
						{
								OnPropertyChanging("AgenteMG");
								this._agenteMG = value;
								// Order of events: AgenteMG changing, then the AgenteMGMg17 change
								// pair (if the id differs), then AgenteMG changed.
								if ((value != null))
								{
										// The unboxing cast requires GetPropertyValue("Id") to
										// return a boxed Int32, otherwise it throws. For example,
										// an agent whose Id is 12 sets AgenteMGMg17 to 12.
										this.AgenteMGMg17 = (System.Int32)this.AgenteMG.GetPropertyValue("Id");
								}
								else
								{
										// Clearing the relation resets the key field to 0 rather
										// than leaving the previous agent's id.
										this.AgenteMGMg17 = 0;
								}
								OnPropertyChanged("AgenteMG");
						}
				}
		}
		/// <summary>
		/// Asks the base class to load the related agent by key, identified by the property name
		/// "AgenteMG".
		/// </summary>
		public void SetExternal_AgenteMG_FromKey(SolraDex.Alyante.MG_TabelleModulo.AgenteMG.AgenteMGKey externalKey)
		{
				this.LoadExternal("AgenteMG", externalKey);
		}
		/// <summary>
		/// Backing field for the related ClienteFornitoreMG. It feeds two key fields at once.
		/// </summary>
		private SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG _cliFor;


		[System.Runtime.Serialization.DataMemberAttribute()]
		[SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		[SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG CliFor
		{
				get
				{
						return _cliFor ;
				}
				set
				{
						if (!object.Equals(value, _cliFor))
						{
								OnPropertyChanging("CliFor");
								this._cliFor = value;
								if ((value != null))
								{
										// Both values are unboxed to decimal, so each must come
										// back as a boxed decimal. CliforCg44 changes before
										// TipocfCg44, and each raises its own notification pair.
										this.CliforCg44 = (System.Decimal)this.CliFor.GetPropertyValue("CliFor");
										this.TipocfCg44 = (System.Decimal)this.CliFor.GetPropertyValue("TipoCf");
								}
								else
								{
										// With no related entity, both key parts fall back to 0M.
										this.CliforCg44 = 0M;
										this.TipocfCg44 = 0M;
								}
								OnPropertyChanged("CliFor");
						}
				}
		}
		/// <summary>
		/// Same loading mechanism as for AgenteMG, keyed by the property name "CliFor".
		/// </summary>
		public void SetExternal_CliFor_FromKey(SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG.ClienteFornitoreMGKey externalKey)
		{
				this.LoadExternal("CliFor", externalKey);
		}
		public override System.Boolean Equals(Object obj)
		{
				// The cast below relies on base.Equals having returned true; an object of another
				// type would make it throw.
				if (!base.Equals(obj))
				{
						return false;
				}
				AgentiMultipliMG other = (AgentiMultipliMG)obj;
				// Only the four key fields are compared. Two rows differing only in Perprov or
				// Regprov compare equal.
				if(!object.Equals(AgenteMGMg17, other.AgenteMGMg17)) return false; 
				if(!object.Equals(CliforCg44, other.CliforCg44)) return false; 
				if(!object.Equals(DittaCg18, other.DittaCg18)) return false; 
				if(!object.Equals(TipocfCg44, other.TipocfCg44)) return false; 
				// After the key match, the custom check for added items must also pass. The
				// optional ExtendEquals hook applies only if this class also implements
				// ICanExtendEntityEquals.
				if(!CustomEqualityEvaluationForAddedItems(other)) return false;
				var entity = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AgentiMultipliMG>;
				if (entity == null) return true;
				return entity.ExtendEquals(other);
		}


		public override Int32 GetHashCode()
		{
				// XOR of the four key hashes keeps equal keys hashing equally. It is
				// order-insensitive, and equal values in two fields cancel each other out.
				int hashCode =
	AgenteMGMg17.GetHashCode() ^
	CliforCg44.GetHashCode() ^
	DittaCg18.GetHashCode() ^
	TipocfCg44.GetHashCode();
				// Mirrors Equals: the extension hash is mixed in only when the extension interface
				// is implemented.
				var entity = this as SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<AgentiMultipliMG>;
				if (entity == null) return hashCode;
				return hashCode ^ entity.ExtendGetHashCode();
		}
		/// <summary>
		/// The object casts avoid recursing into this operator. Two nulls are equal, and a null
		/// left operand never calls Equals.
		/// </summary>
		public static bool operator ==(AgentiMultipliMG obj, AgentiMultipliMG other) { return (object)obj == null ? (object)other == null : obj.Equals(other); }
		public static bool operator !=(AgentiMultipliMG obj, AgentiMultipliMG other) { return !(obj == other); }
		/// <summary>
		/// Returns a detached key whose values live in its own fields.
		/// </summary>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
				return new AgentiMultipliMG.AgentiMultipliMGKey();
		}
		/// <summary>
		/// Returns a key bound to the given entity. The cast throws if a different entity type is
		/// passed.
		/// </summary>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
				return new AgentiMultipliMG.AgentiMultipliMGKey((AgentiMultipliMG)currentEntity);
		}
}
}
