namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A work shift (PD09), which RepartoPD and TurnoLavoroDipendentePD name by its number (TurnoPd09).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AnagraficaTurnoPD_Validations))]
	public class AnagraficaTurnoPD : BaseEntity, IEntityWithTypedKey<AnagraficaTurnoPD.AnagraficaTurnoPDKey>
	{
		static AnagraficaTurnoPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaTurnoPD), typeof(AnagraficaTurnoPD_Validations)), typeof(AnagraficaTurnoPD));
		}

		public AnagraficaTurnoPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal Turno
		{
			get { return _turno; }
			set
			{
				if(!object.Equals(value, _turno))
				{
					OnPropertyChanging("Turno");
					_turno = value;
					OnPropertyChanged("Turno");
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

		private System.Decimal _turno;
		private System.String _descr;

		public new AnagraficaTurnoPD.AnagraficaTurnoPDKey CurrentKey
		{
			get { return (AnagraficaTurnoPD.AnagraficaTurnoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (AnagraficaTurnoPD)obj;
			if (!object.Equals(this.Turno, other.Turno)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<AnagraficaTurnoPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Turno.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<AnagraficaTurnoPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(AnagraficaTurnoPD obj, AnagraficaTurnoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(AnagraficaTurnoPD obj, AnagraficaTurnoPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new AnagraficaTurnoPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AnagraficaTurnoPDKey((AnagraficaTurnoPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "AnagraficaTurnoPD";
			public const string EntitySetName = "AnagraficaTurnoPDSet";

			public const string Turno = "Turno";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD09_TURNI";

			public const string Turno = "PD09_TURNO";
			public const string Descr = "PD09_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class AnagraficaTurnoPDKey : BaseKey
		{
			public AnagraficaTurnoPDKey() : base()
			{
			}

			public AnagraficaTurnoPDKey(AnagraficaTurnoPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal Turno
			{
				get
				{
					if (this.EntityOwner != null)
						return ((AnagraficaTurnoPD)this.EntityOwner).Turno;
					return _turno;
				}
				set
				{
					this._turno = value;
					if (this.EntityOwner != null)
						((AnagraficaTurnoPD)this.EntityOwner).Turno = value;
				}
			}
			private System.Decimal _turno;
		}
	}
}
