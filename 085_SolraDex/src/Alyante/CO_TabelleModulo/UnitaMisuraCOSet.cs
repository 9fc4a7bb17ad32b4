/*
 * Typed collection of UnitaMisuraCO entities built on EntityCollection and marked as a data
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
    public class UnitaMisuraCOSet : EntityCollection<UnitaMisuraCO>

    {
        public UnitaMisuraCOSet () : base() {}
        public UnitaMisuraCOSet(List<UnitaMisuraCO> list) : base(list) {}
        /// <summary>
        /// The cast to IEntity selects the base constructor overload that takes that interface.
        /// </summary>
        public UnitaMisuraCOSet(BaseEntity entity) : base((IEntity)entity) {}
    }
}
