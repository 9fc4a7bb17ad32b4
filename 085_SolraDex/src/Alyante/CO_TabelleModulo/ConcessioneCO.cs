/*
 * Declares a serializable typed collection of ConcessioneCO entities built on the generic
 * EntityCollection base, along with a validations class for the same entity that declares only a
 * parameterless constructor.
 */
using System.Collections.Generic;

using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.CO_TabelleModulo;

using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Enums;
using SolraDex.AlyCE.MetaData.Configuration;
using SolraDex.AlyCE.MetaData.Metadata;
using SolraDex.AlyCE.Biz.Extensions;
using SolraDex.AlyCE.Biz.Configuration;
using SolraDex.AlyCE.Biz.Context;
using SolraDex.AlyCE.Biz.MetaData;
using SolraDex.AlyCE.DomainModel.ChangeTracker;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo
{	
	#region ConcessioneCO Class Definition

    /// <summary>
    /// DataContract lets data-contract serializers handle the set, although the set declares no
    /// data members of its own.
    /// </summary>
    [DataContract]
    public class ConcessioneCOSet : EntityCollection<ConcessioneCO>
    {
        public ConcessioneCOSet() 
        {
        }
        public ConcessioneCOSet(List<ConcessioneCO> list)
            : base(list)
        {
        }
        /// <summary>
        /// The explicit cast to IEntity hands the single entity to the base constructor overload
        /// that takes an IEntity.
        /// </summary>
        public ConcessioneCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {

        }
    }
    #endregion
    

	/// <summary>
	/// Class that contains validations for ConcessioneCO.
	/// </summary>
	public class ConcessioneCO_Validations
	{	
		public ConcessioneCO_Validations()
		{
		}
	}
}
