namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A priority of the parametric price lists, referenced by its id.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(PrioritaListiniParametriciMG_Validations))]
	public class PrioritaListiniParametriciMG : BaseEntity, IEntityWithTypedKey<PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey>
	{
		static PrioritaListiniParametriciMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PrioritaListiniParametriciMG), typeof(PrioritaListiniParametriciMG_Validations)), typeof(PrioritaListiniParametriciMG));
		}

		public PrioritaListiniParametriciMG()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.Int64 Id
		{
			get { return _id; }
			set
			{
				if(!object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		private System.Int64 _id;

		public new PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey CurrentKey
		{
			get { return (PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (PrioritaListiniParametriciMG)obj;
			if (!object.Equals(this.Id, other.Id)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<PrioritaListiniParametriciMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Id.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<PrioritaListiniParametriciMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(PrioritaListiniParametriciMG obj, PrioritaListiniParametriciMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(PrioritaListiniParametriciMG obj, PrioritaListiniParametriciMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new PrioritaListiniParametriciMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new PrioritaListiniParametriciMGKey((PrioritaListiniParametriciMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "PrioritaListiniParametriciMG";
			public const string EntitySetName = "PrioritaListiniParametriciMGSet";

			public const string Id = "Id";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class PrioritaListiniParametriciMGKey : BaseKey
		{
			public PrioritaListiniParametriciMGKey() : base()
			{
			}

			public PrioritaListiniParametriciMGKey(PrioritaListiniParametriciMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int64 Id
			{
				get
				{
					if (this.EntityOwner != null)
						return ((PrioritaListiniParametriciMG)this.EntityOwner).Id;
					return _id;
				}
				set
				{
					this._id = value;
					if (this.EntityOwner != null)
						((PrioritaListiniParametriciMG)this.EntityOwner).Id = value;
				}
			}
			private System.Int64 _id;
		}
	}
}
