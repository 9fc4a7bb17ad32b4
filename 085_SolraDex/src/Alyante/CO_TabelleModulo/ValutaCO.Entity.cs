namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A currency of the currency table (CG08), identified by its code; the company points at it through
	/// CodiceCg08.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ValutaCO_Validations))]
	public class ValutaCO : BaseEntity, IEntityWithTypedKey<ValutaCO.ValutaCOKey>
	{
		static ValutaCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ValutaCO), typeof(ValutaCO_Validations)), typeof(ValutaCO));
		}

		public ValutaCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(3)]
		[UpperCase()]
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
		[MaxTextLength(40)]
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

		private System.String _codice;
		private System.String _descr;

		public new ValutaCO.ValutaCOKey CurrentKey
		{
			get { return (ValutaCO.ValutaCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ValutaCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ValutaCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<ValutaCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ValutaCO obj, ValutaCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ValutaCO obj, ValutaCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ValutaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ValutaCOKey((ValutaCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ValutaCO";
			public const string EntitySetName = "ValutaCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG08_TABVALUTE";

			public const string Codice = "CG08_CODICE";
			public const string Descr = "CG08_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ValutaCOKey : BaseKey
		{
			public ValutaCOKey() : base()
			{
			}

			public ValutaCOKey(ValutaCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ValutaCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((ValutaCO)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;

		}
	}
}
