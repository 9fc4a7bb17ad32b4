namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A sundry expense type that is not tied to an article.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(SpesaVariaMG_Validations))]
	public class SpesaVariaMG : BaseEntity, IEntityWithTypedKey<SpesaVariaMG.SpesaVariaMGKey>
	{
		static SpesaVariaMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SpesaVariaMG), typeof(SpesaVariaMG_Validations)), typeof(SpesaVariaMG));
		}

		public SpesaVariaMG()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(20)]
		public System.String Codice
		{
			get { return _codice; }
			set
			{
				if(!object.Equals(value, _codice))
				{
					OnPropertyChanging("Codice");
					_codice = value;
					OnPropertyChanged("Codice");
				}
			}
		}

		[DataMember]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		[DataMember]
		public System.Byte FlgIvaincl
		{
			get { return _flgIvaincl; }
			set
			{
				if(!object.Equals(value, _flgIvaincl))
				{
					OnPropertyChanging("FlgIvaincl");
					_flgIvaincl = value;
					OnPropertyChanged("FlgIvaincl");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgOramin
		{
			get { return _flgOramin; }
			set
			{
				if(!object.Equals(value, _flgOramin))
				{
					OnPropertyChanging("FlgOramin");
					_flgOramin = value;
					OnPropertyChanged("FlgOramin");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgRicfatriep
		{
			get { return _flgRicfatriep; }
			set
			{
				if(!object.Equals(value, _flgRicfatriep))
				{
					OnPropertyChanging("FlgRicfatriep");
					_flgRicfatriep = value;
					OnPropertyChanged("FlgRicfatriep");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgVentamm
		{
			get { return _flgVentamm; }
			set
			{
				if(!object.Equals(value, _flgVentamm))
				{
					OnPropertyChanging("FlgVentamm");
					_flgVentamm = value;
					OnPropertyChanged("FlgVentamm");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgVentstat
		{
			get { return _flgVentstat; }
			set
			{
				if(!object.Equals(value, _flgVentstat))
				{
					OnPropertyChanging("FlgVentstat");
					_flgVentstat = value;
					OnPropertyChanged("FlgVentstat");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Decimal> IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if(!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
		public System.Decimal IndFatriep
		{
			get { return _indFatriep; }
			set
			{
				if(!object.Equals(value, _indFatriep))
				{
					OnPropertyChanging("IndFatriep");
					_indFatriep = value;
					OnPropertyChanged("IndFatriep");
				}
			}
		}

		[DataMember]
		public System.Decimal IndGesintra
		{
			get { return _indGesintra; }
			set
			{
				if(!object.Equals(value, _indGesintra))
				{
					OnPropertyChanging("IndGesintra");
					_indGesintra = value;
					OnPropertyChanged("IndGesintra");
				}
			}
		}

		[DataMember]
		public System.Decimal IndRotturacorpo
		{
			get { return _indRotturacorpo; }
			set
			{
				if(!object.Equals(value, _indRotturacorpo))
				{
					OnPropertyChanging("IndRotturacorpo");
					_indRotturacorpo = value;
					OnPropertyChanged("IndRotturacorpo");
				}
			}
		}

		[DataMember]
		public System.Decimal IndTipoaliq
		{
			get { return _indTipoaliq; }
			set
			{
				if(!object.Equals(value, _indTipoaliq))
				{
					OnPropertyChanging("IndTipoaliq");
					_indTipoaliq = value;
					OnPropertyChanged("IndTipoaliq");
				}
			}
		}

		[DataMember]
		public System.Decimal IndTipoevas
		{
			get { return _indTipoevas; }
			set
			{
				if(!object.Equals(value, _indTipoevas))
				{
					OnPropertyChanging("IndTipoevas");
					_indTipoevas = value;
					OnPropertyChanged("IndTipoevas");
				}
			}
		}

		[DataMember]
		public System.Decimal IndTipospesa
		{
			get { return _indTipospesa; }
			set
			{
				if(!object.Equals(value, _indTipospesa))
				{
					OnPropertyChanging("IndTipospesa");
					_indTipospesa = value;
					OnPropertyChanged("IndTipospesa");
				}
			}
		}

		[DataMember]
		public System.Decimal IndTipotot
		{
			get { return _indTipotot; }
			set
			{
				if(!object.Equals(value, _indTipotot))
				{
					OnPropertyChanging("IndTipotot");
					_indTipotot = value;
					OnPropertyChanged("IndTipotot");
				}
			}
		}

		[DataMember]
		public System.Decimal IndTotspese
		{
			get { return _indTotspese; }
			set
			{
				if(!object.Equals(value, _indTotspese))
				{
					OnPropertyChanging("IndTotspese");
					_indTotspese = value;
					OnPropertyChanged("IndTotspese");
				}
			}
		}

		private System.String _codice;
		private System.String _descr;
		private System.Byte _flgIvaincl;
		private System.Decimal _flgOramin;
		private System.Decimal _flgRicfatriep;
		private System.Decimal _flgVentamm;
		private System.Decimal _flgVentstat;
		private System.Nullable<System.Decimal> _idmediaCg99;
		private System.Decimal _indFatriep;
		private System.Decimal _indGesintra;
		private System.Decimal _indRotturacorpo;
		private System.Decimal _indTipoaliq;
		private System.Decimal _indTipoevas;
		private System.Decimal _indTipospesa;
		private System.Decimal _indTipotot;
		private System.Decimal _indTotspese;

		public new SpesaVariaMG.SpesaVariaMGKey CurrentKey
		{
			get { return (SpesaVariaMG.SpesaVariaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (SpesaVariaMG)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<SpesaVariaMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<SpesaVariaMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(SpesaVariaMG obj, SpesaVariaMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(SpesaVariaMG obj, SpesaVariaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new SpesaVariaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SpesaVariaMGKey((SpesaVariaMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "SpesaVariaMG";
			public const string EntitySetName = "SpesaVariaMGSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string FlgIvaincl = "FlgIvaincl";
			public const string FlgOramin = "FlgOramin";
			public const string FlgRicfatriep = "FlgRicfatriep";
			public const string FlgVentamm = "FlgVentamm";
			public const string FlgVentstat = "FlgVentstat";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndFatriep = "IndFatriep";
			public const string IndGesintra = "IndGesintra";
			public const string IndRotturacorpo = "IndRotturacorpo";
			public const string IndTipoaliq = "IndTipoaliq";
			public const string IndTipoevas = "IndTipoevas";
			public const string IndTipospesa = "IndTipospesa";
			public const string IndTipotot = "IndTipotot";
			public const string IndTotspese = "IndTotspese";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class SpesaVariaMGKey : BaseKey
		{
			public SpesaVariaMGKey() : base()
			{
			}

			public SpesaVariaMGKey(SpesaVariaMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SpesaVariaMG)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((SpesaVariaMG)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
