/*
 * Lookup of ClienteFornitoreMG records with TipoCf 0, built on BaseCliForLookupManager, which adds
 * the current IdAziendaCorrente and this TipoCf to the query.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Utilities;
using SolraDex.Alyante.MG_TabelleModulo;
using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    /// <summary>
    /// This is the application logic container. (control structure)
    /// </summary>
    //SolraDex.Alyante.ClienteFornitoreMG
    public class ClienteLookupManager : BaseCliForLookupManager
    {
        /// <summary>
        /// Passed as the TipoCf query parameter; it matches ClienteManager.Tipo.
        /// </summary>
        protected override int TipoCf
        {
            get { return 0; }
        }
    }
}
