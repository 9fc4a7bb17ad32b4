/*
 * Manager for "SottoGruppoArticoliMG" records built on BaseManager<SottoGruppoArticoliMGDTO>. It
 * overrides two values, the root entity name and the key used as the root entity id, and inherits
 * everything else.
 */
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.DomainModel.Querying;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.Managers;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class SottoGruppoArticoliMGManager : BaseManager<SottoGruppoArticoliMGDTO>
    {
        internal const string ManagerRootEntityName = "SottoGruppoArticoliMG";

        /// <summary>
        /// Replaces the inherited id key with the field name "CodSgruppo".
        /// </summary>
        protected override string RootEntityIdKey
        {
            get { return "CodSgruppo"; }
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
