/*
 * Maps rows of the MGA0_PRIORCPAR table to a flat entity with six properties. Each property raises
 * change events only when its value actually changes. Identity rests on Id alone: Equals,
 * GetHashCode and the nested key all use only that field, and the other columns, DittaCg18
 * included, do not count. The key reads and writes Id through its owning entity when it has one
 * and keeps its own copy otherwise.
 */
using System;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel.Common;
using System.ComponentModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region Entity Class
	
	[DataContract(IsReference=true )]
	[MetadataType(typeof(PrioritaContropartitaMG_Validations))]
	public class PrioritaContropartitaMG : BaseEntity, IEntityWithTypedKey<PrioritaContropartitaMG.PrioritaContropartitaMGKey>
	{
	
		#region static stuff
	
		/// <summary>
		/// Column names in the database table, one constant per mapped property.
		/// </summary>
		public new static class DatabaseInformations
		{
			public const string TableName = "MGA0_PRIORCPAR";
			public const string Descr = "MGA0_DESCR";
			public const string DittaCg18 = "MGA0_DITTA_CG18";
			public const string FlgReso = "MGA0_FLGRESO";
			public const string Id = "MGA0_ID";
			public const string IndPrior = "MGA0_INDPRIOR";
			public const string Strutturacampi = "MGA0_STRUTTURACAMPI";
		}
		
		public new static class Informations
		{
			public const string EntityName = "PrioritaContropartitaMG";
			public const string EntitySetName = "PrioritaContropartitaMGSet";
			public const string Descr = "Descr";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgReso = "FlgReso";
			public const string Id = "Id";
			public const string IndPrior = "IndPrior";
			public const string Strutturacampi = "Strutturacampi";
		}
		
		/// <summary>
		/// Registers PrioritaContropartitaMG_Validations with TypeDescriptor, so its attributes are
		/// reported for this type.
		/// </summary>
		static PrioritaContropartitaMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PrioritaContropartitaMG), typeof(PrioritaContropartitaMG_Validations)), typeof(PrioritaContropartitaMG));
		}
		#endregion

		#region local fields
		
		/// <summary>
		/// The only property without [Mandatory].
		/// </summary>
		private string _descr;
		[DataMember()]
		[MaxTextLength(255)]
		public string Descr
		{
			get
			{
				return _descr;
			}
			set
			{
				if (!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}
		
		/// <summary>
		/// A plain stored value here: there is no parent to read it from, and it is not part of the
		/// key.
		/// </summary>
		private decimal _dittaCg18;
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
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
		
		private decimal _flgReso;
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public decimal FlgReso
		{
			get
			{
				return _flgReso;
			}
			set
			{
				if (!object.Equals(value, _flgReso))
				{
					OnPropertyChanging("FlgReso");
					_flgReso = value;
					OnPropertyChanged("FlgReso");
				}
			}
		}
		
		/// <summary>
		/// Sole key value. Its setter leaves CurrentKey alone, because a bound key reads Id back
		/// from this entity.
		/// </summary>
		private decimal _id;
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal Id
		{
			get
			{
				return _id;
			}
			set
			{
				if (!object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}
		
		private decimal _indPrior;
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public decimal IndPrior
		{
			get
			{
				return _indPrior;
			}
			set
			{
				if (!object.Equals(value, _indPrior))
				{
					OnPropertyChanging("IndPrior");
					_indPrior = value;
					OnPropertyChanged("IndPrior");
				}
			}
		}
		
		private string _strutturacampi;
		[DataMember()]
		[Mandatory()]
		[MaxTextLength(40)]
		public string Strutturacampi
		{
			get
			{
				return _strutturacampi;
			}
			set
			{
				if (!object.Equals(value, _strutturacampi))
				{
					OnPropertyChanging("Strutturacampi");
					_strutturacampi = value;
					OnPropertyChanged("Strutturacampi");
				}
			}
		}
		#endregion

		#region Extended Properties
		
		public PrioritaContropartitaMGKey CurrentKey
		{
			// Typed view of the key held by the base class.
			get { return (PrioritaContropartitaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region POCO Support

		/// <summary>
		/// Two entities with the same Id but a different Descr or IndPrior are equal here, unless
		/// the base, added-items or extension checks say otherwise.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;
			var other = (PrioritaContropartitaMG)obj;
			if (!object.Equals(this.Id, other.Id)) return false;
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var extendable = this as ICanExtendEntityEquals<PrioritaContropartitaMG>;
			if (extendable == null) return true;
			return extendable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// Built from Id only, so it agrees with Equals when no extension is present.
			int initialHashcode = (Id.GetHashCode());
			var extendable = this as ICanExtendEntityEquals<PrioritaContropartitaMG>;
			if (extendable == null) return initialHashcode;
			return initialHashcode ^ extendable.ExtendGetHashCode();
		}

		public static bool operator ==(PrioritaContropartitaMG obj, PrioritaContropartitaMG other)
		{
			if (ReferenceEquals(obj, null)) return ReferenceEquals(other, null); // handles (null == null)
			return obj.Equals(other);
		}

		public static bool operator !=(PrioritaContropartitaMG obj, PrioritaContropartitaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Members

		public override IEntityKey CreateKey()
		{
			// Unbound key, holding Id in its own field.
			return new PrioritaContropartitaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Bound key; the cast throws if currentEntity is another entity type.
			return new PrioritaContropartitaMGKey((PrioritaContropartitaMG)currentEntity);
		}
		#endregion

		#region Entity Key

		[DataContract(IsReference=true)]
		public class PrioritaContropartitaMGKey : BaseKey
		{
			/// <summary>
			/// Used only while the key has no EntityOwner.
			/// </summary>
			private decimal _id;
			
			#region Constructors
			
			public PrioritaContropartitaMGKey()
				: base()
			{
			}

			public PrioritaContropartitaMGKey(PrioritaContropartitaMG currentEntity)
				: base(currentEntity)
			{
			}
			#endregion

			#region Key Properties

			[DataMember()]
			public decimal Id
			{
				get
				{
					if (EntityOwner != null)
					{
						return ((PrioritaContropartitaMG)EntityOwner).Id;
					}
					else
					return _id;
				}
				set
				{
					// Stores the value locally and then on the owner. The entity's Id setter does
					// not call back into the key, so there is no round trip as in the composite
					// key.
					_id = value;
					if (EntityOwner != null)
					{
						((PrioritaContropartitaMG)EntityOwner).Id = value;
					}
				}
			}

			#endregion
		}
		#endregion

	}
	#endregion

}
