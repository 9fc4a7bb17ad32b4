/*
 * Defines a typed collection of MessaggioFW entities marked for data-contract serialization. Each
 * constructor only passes its argument on to EntityCollection, which holds all of the storage and
 * behaviour.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.Alyante.CO_TabelleModulo;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Services;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.AlyCE.DomainModel.ValidationRules;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.Shared;

    [DataContract]
    public class MessaggioFWSet : EntityCollection<MessaggioFW>
    {
        #region Constructors

        public MessaggioFWSet() : base() { }

        public MessaggioFWSet(List<MessaggioFW> list)
            : base(list)
        {

        }

        /// <summary>
        /// The cast picks the base constructor overload that takes an IEntity.
        /// </summary>
        public MessaggioFWSet(BaseEntity entity)
            : base((IEntity)entity)
        {

        }

        #endregion
    }
}
