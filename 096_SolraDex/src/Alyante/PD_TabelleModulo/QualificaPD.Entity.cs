namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A qualification of the employees (PD04), which DipendentePD, TurnoLavoroDipendentePD and
	/// AttivitaProgettoPD name by its code (CodQualPd04).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(QualificaPD_Validations))]
	public class QualificaPD : BaseEntity, IEntityWithTypedKey<QualificaPD.QualificaPDKey>
	{
		static QualificaPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(QualificaPD), typeof(QualificaPD_Validations)), typeof(QualificaPD));
		}

		public QualificaPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(5)]
		public System.String CodQual
		{
			get { return _codQual; }
			set
			{
				if(!object.Equals(value, _codQual))
				{
					OnPropertyChanging("CodQual");
					_codQual = value;
					OnPropertyChanged("CodQual");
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

		private System.String _codQual;
		private System.String _descr;

		public new QualificaPD.QualificaPDKey CurrentKey
		{
			get { return (QualificaPD.QualificaPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (QualificaPD)obj;
			if (!object.Equals(this.CodQual, other.CodQual)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<QualificaPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.CodQual == null ? 0 : this.CodQual.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<QualificaPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(QualificaPD obj, QualificaPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(QualificaPD obj, QualificaPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new QualificaPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new QualificaPDKey((QualificaPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "QualificaPD";
			public const string EntitySetName = "QualificaPDSet";

			public const string CodQual = "CodQual";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD04_QUALIFICHE";

			public const string CodQual = "PD04_CODQUAL";
			public const string Descr = "PD04_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class QualificaPDKey : BaseKey
		{
			public QualificaPDKey() : base()
			{
			}

			public QualificaPDKey(QualificaPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String CodQual
			{
				get
				{
					if (this.EntityOwner != null)
						return ((QualificaPD)this.EntityOwner).CodQual;
					return _codQual;
				}
				set
				{
					this._codQual = value;
					if (this.EntityOwner != null)
						((QualificaPD)this.EntityOwner).CodQual = value;
				}
			}
			private System.String _codQual;
		}
	}
}
