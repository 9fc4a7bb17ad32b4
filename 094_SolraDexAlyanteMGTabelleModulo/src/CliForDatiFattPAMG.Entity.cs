namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The electronic invoicing data of a customer or supplier.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CliForDatiFattPAMG_Validations))]
	public class CliForDatiFattPAMG : BaseEntity, IEntityWithTypedKey<CliForDatiFattPAMG.CliForDatiFattPAMGKey>
	{
		static CliForDatiFattPAMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForDatiFattPAMG), typeof(CliForDatiFattPAMG_Validations)), typeof(CliForDatiFattPAMG));
		}

		public CliForDatiFattPAMG()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public System.Int32 CodiceCg16
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Int32)Parent.GetPropertyValue("CodiceCg16");
				return _codiceCg16;
			}
			set
			{
				if(!object.Equals(value, _codiceCg16) && Parent == null)
				{
					OnPropertyChanging("CodiceCg16");
					_codiceCg16 = value;
					OnPropertyChanged("CodiceCg16");
				}
				else
					_codiceCg16 = value;
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public System.Decimal TipocfCg44
		{
			get
			{
				// An attached record takes this value from its parent.
				if (Parent != null)
					return (System.Decimal)Parent.GetPropertyValue("TipoCf");
				return _tipocfCg44;
			}
			set
			{
				if(!object.Equals(value, _tipocfCg44) && Parent == null)
				{
					OnPropertyChanging("TipocfCg44");
					_tipocfCg44 = value;
					OnPropertyChanged("TipocfCg44");
				}
				else
					_tipocfCg44 = value;
			}
		}

		[DataMember]
		public System.String Emailcortesia
		{
			get { return _emailcortesia; }
			set
			{
				if(!object.Equals(value, _emailcortesia))
				{
					OnPropertyChanging("Emailcortesia");
					_emailcortesia = value;
					OnPropertyChanged("Emailcortesia");
				}
			}
		}

		[DataMember]
		public System.Byte FlgAsw
		{
			get { return _flgAsw; }
			set
			{
				if(!object.Equals(value, _flgAsw))
				{
					OnPropertyChanging("FlgAsw");
					_flgAsw = value;
					OnPropertyChanged("FlgAsw");
				}
			}
		}

		[DataMember]
		public System.Byte IndTypeb2b
		{
			get { return _indTypeb2b; }
			set
			{
				if(!object.Equals(value, _indTypeb2b))
				{
					OnPropertyChanging("IndTypeb2b");
					_indTypeb2b = value;
					OnPropertyChanged("IndTypeb2b");
				}
			}
		}

		private System.Int32 _codiceCg16;
		private System.Decimal _tipocfCg44;
		private System.String _emailcortesia;
		private System.Byte _flgAsw;
		private System.Byte _indTypeb2b;

		public new CliForDatiFattPAMG.CliForDatiFattPAMGKey CurrentKey
		{
			get { return (CliForDatiFattPAMG.CliForDatiFattPAMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Relations
		[DataMember]
		public ClienteFornitoreMG Parent
		{
			get { return ((IEntity)this).ParentEntity as ClienteFornitoreMG; }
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
			var other = (CliForDatiFattPAMG)obj;
			if (!object.Equals(this.CodiceCg16, other.CodiceCg16)) return false;
			if (!object.Equals(this.TipocfCg44, other.TipocfCg44)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<CliForDatiFattPAMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.CodiceCg16.GetHashCode() ^ this.TipocfCg44.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<CliForDatiFattPAMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(CliForDatiFattPAMG obj, CliForDatiFattPAMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CliForDatiFattPAMG obj, CliForDatiFattPAMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new CliForDatiFattPAMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CliForDatiFattPAMGKey((CliForDatiFattPAMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "CliForDatiFattPAMG";
			public const string EntitySetName = "CliForDatiFattPAMGSet";

			public const string CodiceCg16 = "CodiceCg16";
			public const string TipocfCg44 = "TipocfCg44";
			public const string Emailcortesia = "Emailcortesia";
			public const string FlgAsw = "FlgAsw";
			public const string IndTypeb2b = "IndTypeb2b";
			public const string Parent = "Parent";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class CliForDatiFattPAMGKey : BaseKey
		{
			public CliForDatiFattPAMGKey() : base()
			{
			}

			public CliForDatiFattPAMGKey(CliForDatiFattPAMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 CodiceCg16
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CliForDatiFattPAMG)this.EntityOwner).CodiceCg16;
					return _codiceCg16;
				}
				set
				{
					this._codiceCg16 = value;
					if (this.EntityOwner != null)
						((CliForDatiFattPAMG)this.EntityOwner).CodiceCg16 = value;
				}
			}
			private System.Int32 _codiceCg16;

			[DataMember]
			public System.Decimal TipocfCg44
			{
				get
				{
					if (this.EntityOwner != null)
						return ((CliForDatiFattPAMG)this.EntityOwner).TipocfCg44;
					return _tipocfCg44;
				}
				set
				{
					this._tipocfCg44 = value;
					if (this.EntityOwner != null)
						((CliForDatiFattPAMG)this.EntityOwner).TipocfCg44 = value;
				}
			}
			private System.Decimal _tipocfCg44;
		}
	}
}
