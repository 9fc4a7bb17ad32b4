/*
 * Defines a typed collection of MessaggioEventoGestionaleFW entities that the data-contract
 * serializer can handle. It adds no members of its own: each constructor passes its argument to
 * the EntityCollection base, so all storage and behaviour live there.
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
    public class MessaggioEventoGestionaleFWSet : EntityCollection<MessaggioEventoGestionaleFW>
    {
        #region Constructors

        public MessaggioEventoGestionaleFWSet() : base() { }

        public MessaggioEventoGestionaleFWSet(List<MessaggioEventoGestionaleFW> list)
            : base(list)
        {

        }

        /// <summary>
        /// The explicit cast picks the base constructor overload that takes an IEntity.
        /// </summary>
        public MessaggioEventoGestionaleFWSet(BaseEntity entity)
            : base((IEntity)entity)
        {

        }

        #endregion
    }
}
