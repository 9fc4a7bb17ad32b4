/*
 * Typed data-contract collection of ConfigArticoloMG entities built on EntityCollection. Each of
 * its three constructors only forwards to the matching base constructor.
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
    public class ConfigArticoloMGSet : EntityCollection<ConfigArticoloMG>
    {
        public ConfigArticoloMGSet()
        {
        }

        public ConfigArticoloMGSet(System.Collections.Generic.List<ConfigArticoloMG> list)
            : base(list)
        {
        }

        /// <summary>
        /// Accepts any BaseEntity as owner. There is no AttachEntity override here, so this class
        /// never assigns items a Parent.
        /// </summary>
        public ConfigArticoloMGSet(BaseEntity entity)
            : base(entity)
        {
        }
    }
}
