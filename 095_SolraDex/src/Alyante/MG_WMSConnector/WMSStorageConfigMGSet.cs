/*
 * Defines a data-contract collection of WMSStorageConfigMG entities whose three constructors pass
 * an empty start, a list or one base entity straight to the EntityCollection base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common.Repository;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;


namespace SolraDex.Alyante.MG_WMSConnector
{
	#region Collection WMSStorageConfigMGSet 

    [DataContract ]
	public class WMSStorageConfigMGSet : SolraDex.AlyCE.DomainModel.EntityCollection< WMSStorageConfigMG>
	{
		public WMSStorageConfigMGSet() : base()
		{
		}
		public WMSStorageConfigMGSet(List<WMSStorageConfigMG> list) : base(list)
		{
		}
		public WMSStorageConfigMGSet(BaseEntity entity) : base(entity)
		{
		}
        }
		/// <summary>
		/// Declared at namespace level, since the brace above closes the collection class; it has
		/// only an empty constructor.
		/// </summary>
		public class WMSStorageConfigMG_Validations
		{
			public WMSStorageConfigMG_Validations()	{}
			}

	#endregion Collection WMSStorageConfigMGSet
}
