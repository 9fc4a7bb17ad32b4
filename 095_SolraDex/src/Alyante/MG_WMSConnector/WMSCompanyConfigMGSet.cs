using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_WMSConnector
{
	/// <summary>
	/// Serializable collection of WMSCompanyConfigMG entities; every constructor defers to EntityCollection.
	/// </summary>
	[DataContract]
	public class WMSCompanyConfigMGSet : EntityCollection<WMSCompanyConfigMG>
	{
		public WMSCompanyConfigMGSet() : base()
		{
		}

		public WMSCompanyConfigMGSet(List<WMSCompanyConfigMG> list) : base(list)
		{
		}

		public WMSCompanyConfigMGSet(BaseEntity entity) : base(entity)
		{
		}
	}

	/// <summary>
	/// Holds no rules; WMSCompanyConfigMG entities get no checks from here.
	/// </summary>
	public class WMSCompanyConfigMG_Validations
	{
	}
}
