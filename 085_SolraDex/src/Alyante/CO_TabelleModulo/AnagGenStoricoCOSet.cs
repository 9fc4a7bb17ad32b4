/*
 * Typed collection of AnagGenStoricoCO entities built on EntityCollection and marked as a data
 * contract; adds no members of its own.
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
    public class AnagGenStoricoCOSet : EntityCollection<AnagGenStoricoCO>

    {
        public AnagGenStoricoCOSet () : base() {}
        public AnagGenStoricoCOSet(List<AnagGenStoricoCO> list) : base(list) {}
        /// <summary>
        /// The cast to IEntity selects the base constructor overload that takes that interface.
        /// </summary>
        public AnagGenStoricoCOSet(BaseEntity entity) : base((IEntity)entity) {}
    }
}
