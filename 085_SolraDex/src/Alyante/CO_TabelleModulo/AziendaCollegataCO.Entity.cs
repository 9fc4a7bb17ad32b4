namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A company linked to a company (AziendaCO.AziendaCollegataCO); while attached it takes the company
	/// code of its parent.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AziendaCollegataCO_Validations))]
	public class AziendaCollegataCO : BaseEntity, IEntityWithTypedKey<AziendaCollegataCO.AziendaCollegataCOKey>
	{
		static AziendaCollegataCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AziendaCollegataCO), typeof(AziendaCollegataCO_Validations)), typeof(AziendaCollegataCO));
		}

		public AziendaCollegataCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Decimal)Parent.GetPropertyValue("Ditta");
				return _dittaCg18;
			}
			set
			{
				if(!object.Equals(value, _dittaCg18) && Parent == null)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
				else
					_dittaCg18 = value;
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittacollCg18
		{
			get { return _dittacollCg18; }
			set
			{
				if(!object.Equals(value, _dittacollCg18))
				{
					OnPropertyChanging("DittacollCg18");
					_dittacollCg18 = value;
					OnPropertyChanged("DittacollCg18");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.Decimal _dittacollCg18;

		public new AziendaCollegataCO.AziendaCollegataCOKey CurrentKey
		{
			get { return (AziendaCollegataCO.AziendaCollegataCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		[DataMember]
		public AziendaCO Parent
		{
			get { return ((IEntity)this).ParentEntity as AziendaCO; }
			internal set
			{
				if(!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AziendaCollegataCO)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.DittacollCg18, other.DittacollCg18)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AziendaCollegataCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.DittacollCg18.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AziendaCollegataCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AziendaCollegataCO obj, AziendaCollegataCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AziendaCollegataCO obj, AziendaCollegataCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AziendaCollegataCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AziendaCollegataCOKey((AziendaCollegataCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AziendaCollegataCO";
			public const string EntitySetName = "AziendaCollegataCOSet";

			public const string DittaCg18 = "DittaCg18";
			public const string DittacollCg18 = "DittacollCg18";
			public const string Parent = "Parent";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG1G_DITTECOLLEGATE";

			public const string DittaCg18 = "CG1G_DITTA_CG18";
			public const string DittacollCg18 = "CG1G_DITTACOLL_CG18";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AziendaCollegataCOKey : BaseKey
		{
			public AziendaCollegataCOKey() : base()
			{
			}

			public AziendaCollegataCOKey(AziendaCollegataCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AziendaCollegataCO)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((AziendaCollegataCO)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal DittacollCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AziendaCollegataCO)this.EntityOwner).DittacollCg18;
					return _dittacollCg18;
				}
				set
				{
					this._dittacollCg18 = value;
					if (this.EntityOwner != null)
						((AziendaCollegataCO)this.EntityOwner).DittacollCg18 = value;
				}
			}
			private System.Decimal _dittacollCg18;

		}
	}
}
