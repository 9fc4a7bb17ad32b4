/*
 * Typed collection of ClienteFornitoreArticoloMG entities built on EntityCollection and marked as
 * a data contract. Its three constructors only forward to the matching base constructor and add no
 * behavior of their own.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [System.Runtime.Serialization.DataContractAttribute()]
    public class ClienteFornitoreArticoloMGSet : EntityCollection<ClienteFornitoreArticoloMG>
    {
        public ClienteFornitoreArticoloMGSet()
        {
        }

        public ClienteFornitoreArticoloMGSet(System.Collections.Generic.List<ClienteFornitoreArticoloMG> list)
            : base(list)
        {
        }

        /// <summary>
        /// Takes the owning entity as any BaseEntity and passes it straight to the base
        /// constructor.
        /// </summary>
        public ClienteFornitoreArticoloMGSet(BaseEntity entity)
            : base(entity)
        {
        }
    }
}
