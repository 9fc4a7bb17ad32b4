/*
 * Typed collection of ValutaCO entities built on EntityCollection and marked as a data contract;
 * adds no members of its own.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using System.Xml.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    [DataContract()]
    public class ValutaCOSet : EntityCollection<ValutaCO>

    {
        public ValutaCOSet () : base() {}
        public ValutaCOSet(List<ValutaCO> list) : base(list) {}
        /// <summary>
        /// The cast to IEntity selects the base constructor overload that takes that interface.
        /// </summary>
        public ValutaCOSet(BaseEntity entity) : base((IEntity)entity) {}
    }
}
