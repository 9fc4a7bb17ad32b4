// The lot activation of a document type of a company, the entity of AttivazioneLottiDocumentoMGBiz.
// Only its key is known (the company and the document type, as for AnagraficaDocumentoDittaMG):
// the rest of the record is read and written through the descriptors of its biz.
#pragma warning disable 1591
namespace SolraDex.Alyante.MG_Documenti
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	[DataContract(IsReference = true)]
	public class AttivazioneLottiDocumentoMG : BaseEntity, IEntityWithTypedKey<AttivazioneLottiDocumentoMG.AttivazioneLottiDocumentoMGKey>
	{
		[DataMember]
		[Mandatory()]
		public decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if (!Object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}
		private decimal _dittaCg18;

		[DataMember]
		[Mandatory()]
		public string CodDocumMg36
		{
			get { return _codDocumMg36; }
			set
			{
				if (!Object.Equals(value, _codDocumMg36))
				{
					OnPropertyChanging("CodDocumMg36");
					_codDocumMg36 = value;
					OnPropertyChanged("CodDocumMg36");
				}
			}
		}
		private string _codDocumMg36;

		public AttivazioneLottiDocumentoMGKey CurrentKey
		{
			get { return (AttivazioneLottiDocumentoMGKey)((IEntityWithKey)this).CurrentKey; }
		}

		public override bool Equals(object obj)
		{
			if (!base.Equals(obj)) return false;
			var other = (AttivazioneLottiDocumentoMG)obj;
			if (!Object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!Object.Equals(this.CodDocumMg36, other.CodDocumMg36)) return false;
			return this.CustomEqualityEvaluationForAddedItems(other);
		}

		public override int GetHashCode()
		{
			return this.DittaCg18.GetHashCode() ^ (this.CodDocumMg36 != null ? this.CodDocumMg36.GetHashCode() : 0);
		}

		public override IEntityKey CreateKey()
		{
			return new AttivazioneLottiDocumentoMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttivazioneLottiDocumentoMGKey((AttivazioneLottiDocumentoMG)currentEntity);
		}

		public static class Informations
		{
			public const string EntityName = "AttivazioneLottiDocumentoMG";
			public const string EntitySetName = "AttivazioneLottiDocumentoMGSet";
			public const string DittaCg18 = "DittaCg18";
			public const string CodDocumMg36 = "CodDocumMg36";
		}

		[DataContract(IsReference = true)]
		public class AttivazioneLottiDocumentoMGKey : BaseKey
		{
			public AttivazioneLottiDocumentoMGKey() : base()
			{
			}

			public AttivazioneLottiDocumentoMGKey(AttivazioneLottiDocumentoMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public decimal DittaCg18
			{
				get { return this.EntityOwner != null ? ((AttivazioneLottiDocumentoMG)this.EntityOwner).DittaCg18 : _dittaCg18; }
				set
				{
					_dittaCg18 = value;
					if (this.EntityOwner != null) ((AttivazioneLottiDocumentoMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private decimal _dittaCg18;

			[DataMember]
			public string CodDocumMg36
			{
				get { return this.EntityOwner != null ? ((AttivazioneLottiDocumentoMG)this.EntityOwner).CodDocumMg36 : _codDocumMg36; }
				set
				{
					_codDocumMg36 = value;
					if (this.EntityOwner != null) ((AttivazioneLottiDocumentoMG)this.EntityOwner).CodDocumMg36 = value;
				}
			}
			private string _codDocumMg36;
		}
	}

	[DataContract()]
	public class AttivazioneLottiDocumentoMGSet : EntityCollection<AttivazioneLottiDocumentoMG>
	{
		public AttivazioneLottiDocumentoMGSet() : base()
		{
		}

		public AttivazioneLottiDocumentoMGSet(List<AttivazioneLottiDocumentoMG> list) : base(list)
		{
		}

		public AttivazioneLottiDocumentoMGSet(BaseEntity entity) : base(entity)
		{
		}
	}
}
#pragma warning restore 1591
