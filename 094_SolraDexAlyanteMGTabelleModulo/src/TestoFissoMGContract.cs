namespace SolraDex.Alyante.MG_TabelleModulo.Contracts
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The stored half of a fixed text (TestoFissoMG): code, validity, text.
	/// </summary>
	[DataContract(IsReference=true)]
	public abstract class TestoFissoMGContract : BaseEntity, IEntityWithTypedKey<TestoFissoMGContract.TestoFissoMGKey>
	{
		protected TestoFissoMGContract()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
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
		public System.String Testo
		{
			get { return _testo; }
			set
			{
				if(!object.Equals(value, _testo))
				{
					OnPropertyChanging("Testo");
					_testo = value;
					OnPropertyChanged("Testo");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datainizioval
		{
			get { return _datainizioval; }
			set
			{
				if(!object.Equals(value, _datainizioval))
				{
					OnPropertyChanging("Datainizioval");
					_datainizioval = value;
					OnPropertyChanged("Datainizioval");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.DateTime> Datafineval
		{
			get { return _datafineval; }
			set
			{
				if(!object.Equals(value, _datafineval))
				{
					OnPropertyChanging("Datafineval");
					_datafineval = value;
					OnPropertyChanged("Datafineval");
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
		public System.Int32 Idprov
		{
			get { return _idprov; }
			set
			{
				if(!object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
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

		private System.String _codice;
		private System.String _descr;
		private System.String _testo;
		private System.Nullable<System.DateTime> _datainizioval;
		private System.Nullable<System.DateTime> _datafineval;
		private System.Nullable<System.Decimal> _idmediaCg99;
		private System.Int32 _idprov;
		private System.Decimal _indTipoevas;

		public new TestoFissoMGContract.TestoFissoMGKey CurrentKey
		{
			get { return (TestoFissoMGContract.TestoFissoMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Contract members
		/// <summary>The defaults of a new record; the entity sets its own.</summary>
		protected virtual void SetDefaultValue()
		{
		}

		/// <summary>The summary line of the record: its code and description.</summary>
		public virtual string ShowInfo()
		{
			return string.IsNullOrEmpty(Descr) ? Codice : Codice + " - " + Descr;
		}

		/// <summary>Hands the record's summary to a value that shows it.</summary>
		public virtual void FillSinteticaInfo(object value)
		{
		}

		protected virtual void MoveTo(object destination)
		{
		}

		protected virtual void CloneDerivedFields(object cloned)
		{
		}

		public virtual bool PossoSalvare()
		{
			return true;
		}

		public virtual bool PossoCancellare()
		{
			return true;
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (TestoFissoMGContract)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<TestoFissoMGContract>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<TestoFissoMGContract>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(TestoFissoMGContract obj, TestoFissoMGContract other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(TestoFissoMGContract obj, TestoFissoMGContract other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new TestoFissoMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new TestoFissoMGKey((TestoFissoMGContract)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "TestoFissoMG";
			public const string EntitySetName = "TestoFissoMGSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string Testo = "Testo";
			public const string Datainizioval = "Datainizioval";
			public const string Datafineval = "Datafineval";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string IndTipoevas = "IndTipoevas";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class TestoFissoMGKey : BaseKey
		{
			public TestoFissoMGKey() : base()
			{
			}

			public TestoFissoMGKey(TestoFissoMGContract currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((TestoFissoMGContract)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((TestoFissoMGContract)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}
