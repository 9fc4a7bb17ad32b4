/*
 * Gives CondizionePagamentoCO entities a typed collection that can be serialized as a data
 * contract and derives from EntityCollection, and pairs it with a validations class that declares
 * only a parameterless constructor.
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
	#region CondizionePagamentoCO Class Definition

    [DataContract]
    public class CondizionePagamentoCOSet : EntityCollection<CondizionePagamentoCO>
    {
        public CondizionePagamentoCOSet() 
        {
        }
        /// <summary>
        /// Passes the list straight to the base collection constructor, and this set adds no
        /// handling of its own.
        /// </summary>
        public CondizionePagamentoCOSet(List<CondizionePagamentoCO> list)
            : base(list)
        {
        }
        /// <summary>
        /// Casting to IEntity picks the base constructor overload that takes a single entity rather
        /// than a list.
        /// </summary>
        public CondizionePagamentoCOSet(BaseEntity entity)
            : base((IEntity)entity)
        {

        }
    }
    #endregion
    

	/// <summary>
	/// Class that contains validations for CondizionePagamentoCO.
	/// </summary>
	public class CondizionePagamentoCO_Validations
	{	
		public CondizionePagamentoCO_Validations()
		{
		}
	}
}
