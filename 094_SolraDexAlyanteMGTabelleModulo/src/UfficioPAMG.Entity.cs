namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A public administration office (code of the electronic invoice recipient) of a customer.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(UfficioPAMG_Validations))]
	public class UfficioPAMG : BaseEntity, IEntityWithTypedKey<UfficioPAMG.UfficioPAMGKey>
	{
		static UfficioPAMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(UfficioPAMG), typeof(UfficioPAMG_Validations)), typeof(UfficioPAMG));
		}

		public UfficioPAMG()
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
		[Mandatory()]
		[MaxTextLength(7)]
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
		public System.String Cap
		{
			get { return _cap; }
			set
			{
				if(!object.Equals(value, _cap))
				{
					OnPropertyChanging("Cap");
					_cap = value;
					OnPropertyChanged("Cap");
				}
			}
		}

		[DataMember]
		public System.String CodDestin
		{
			get { return _codDestin; }
			set
			{
				if(!object.Equals(value, _codDestin))
				{
					OnPropertyChanging("CodDestin");
					_codDestin = value;
					OnPropertyChanged("CodDestin");
				}
			}
		}

		[DataMember]
		public System.String Comune
		{
			get { return _comune; }
			set
			{
				if(!object.Equals(value, _comune))
				{
					OnPropertyChanging("Comune");
					_comune = value;
					OnPropertyChanged("Comune");
				}
			}
		}

		[DataMember]
		public System.Byte FlgPreferenziale
		{
			get { return _flgPreferenziale; }
			set
			{
				if(!object.Equals(value, _flgPreferenziale))
				{
					OnPropertyChanging("FlgPreferenziale");
					_flgPreferenziale = value;
					OnPropertyChanged("FlgPreferenziale");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Idprovincia
		{
			get { return _idprovincia; }
			set
			{
				if(!object.Equals(value, _idprovincia))
				{
					OnPropertyChanging("Idprovincia");
					_idprovincia = value;
					OnPropertyChanged("Idprovincia");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Idregione
		{
			get { return _idregione; }
			set
			{
				if(!object.Equals(value, _idregione))
				{
					OnPropertyChanging("Idregione");
					_idregione = value;
					OnPropertyChanged("Idregione");
				}
			}
		}

		[DataMember]
		public System.String IndIrizzo
		{
			get { return _indIrizzo; }
			set
			{
				if(!object.Equals(value, _indIrizzo))
				{
					OnPropertyChanging("IndIrizzo");
					_indIrizzo = value;
					OnPropertyChanged("IndIrizzo");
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

		[DataMember]
		public System.Nullable<System.DateTime> LastupdateB2b
		{
			get { return _lastupdateB2b; }
			set
			{
				if(!object.Equals(value, _lastupdateB2b))
				{
					OnPropertyChanging("LastupdateB2b");
					_lastupdateB2b = value;
					OnPropertyChanged("LastupdateB2b");
				}
			}
		}

		[DataMember]
		public System.String Nome
		{
			get { return _nome; }
			set
			{
				if(!object.Equals(value, _nome))
				{
					OnPropertyChanging("Nome");
					_nome = value;
					OnPropertyChanged("Nome");
				}
			}
		}

		private System.Int32 _codiceCg16;
		private System.Decimal _tipocfCg44;
		private System.String _codice;
		private System.String _cap;
		private System.String _codDestin;
		private System.String _comune;
		private System.Byte _flgPreferenziale;
		private System.Nullable<System.Int32> _idprovincia;
		private System.Nullable<System.Int32> _idregione;
		private System.String _indIrizzo;
		private System.Byte _indTypeb2b;
		private System.Nullable<System.DateTime> _lastupdateB2b;
		private System.String _nome;

		public new UfficioPAMG.UfficioPAMGKey CurrentKey
		{
			get { return (UfficioPAMG.UfficioPAMGKey)((IEntityWithKey)this).CurrentKey; }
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
			var other = (UfficioPAMG)obj;
			if (!object.Equals(this.CodiceCg16, other.CodiceCg16)) return false;
			if (!object.Equals(this.TipocfCg44, other.TipocfCg44)) return false;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<UfficioPAMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.CodiceCg16.GetHashCode() ^ this.TipocfCg44.GetHashCode() ^ (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<UfficioPAMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(UfficioPAMG obj, UfficioPAMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(UfficioPAMG obj, UfficioPAMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new UfficioPAMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new UfficioPAMGKey((UfficioPAMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "UfficioPAMG";
			public const string EntitySetName = "UfficioPAMGSet";

			public const string CodiceCg16 = "CodiceCg16";
			public const string TipocfCg44 = "TipocfCg44";
			public const string Codice = "Codice";
			public const string Cap = "Cap";
			public const string CodDestin = "CodDestin";
			public const string Comune = "Comune";
			public const string FlgPreferenziale = "FlgPreferenziale";
			public const string Idprovincia = "Idprovincia";
			public const string Idregione = "Idregione";
			public const string IndIrizzo = "IndIrizzo";
			public const string IndTypeb2b = "IndTypeb2b";
			public const string LastupdateB2b = "LastupdateB2b";
			public const string Nome = "Nome";
			public const string Parent = "Parent";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class UfficioPAMGKey : BaseKey
		{
			public UfficioPAMGKey() : base()
			{
			}

			public UfficioPAMGKey(UfficioPAMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Int32 CodiceCg16
			{
				get
				{
					if (this.EntityOwner != null)
						return ((UfficioPAMG)this.EntityOwner).CodiceCg16;
					return _codiceCg16;
				}
				set
				{
					this._codiceCg16 = value;
					if (this.EntityOwner != null)
						((UfficioPAMG)this.EntityOwner).CodiceCg16 = value;
				}
			}
			private System.Int32 _codiceCg16;

			[DataMember]
			public System.Decimal TipocfCg44
			{
				get
				{
					if (this.EntityOwner != null)
						return ((UfficioPAMG)this.EntityOwner).TipocfCg44;
					return _tipocfCg44;
				}
				set
				{
					this._tipocfCg44 = value;
					if (this.EntityOwner != null)
						((UfficioPAMG)this.EntityOwner).TipocfCg44 = value;
				}
			}
			private System.Decimal _tipocfCg44;

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((UfficioPAMG)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((UfficioPAMG)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
