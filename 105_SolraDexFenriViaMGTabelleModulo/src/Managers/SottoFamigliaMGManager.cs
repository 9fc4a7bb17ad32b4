/*
 * Manager for "SottoFamigliaMG" records built on BaseManager<SottoFamigliaMGDTO>. It overrides two
 * values, the root entity name and the key used as the root entity id, and inherits everything
 * else.
 */
using AutoMapper;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.DomainModel.Querying;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.Managers;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class SottoFamigliaMGManager : BaseManager<SottoFamigliaMGDTO>
    {
        internal const string ManagerRootEntityName = "SottoFamigliaMG";

        /// <summary>
        /// Replaces the inherited id key with the field name "CodSfam".
        /// </summary>
        protected override string RootEntityIdKey
        {
            get { return "CodSfam"; }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}
