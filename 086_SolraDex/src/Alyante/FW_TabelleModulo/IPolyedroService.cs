/*
 * Declares the operations against Polyedro: a version check, menu retrieval, procedure publishing,
 * exporting groups and users, paging through portal companies, and joining or unjoining an Alyante
 * company and a Polyedro company.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.FW_TabelleModulo
{
    public enum PolyedroVersionCheckResult
    {
        OK = 0,
        INVALID_VERSION = -1,
        WS_CALL_ERROR=-99
    }

    public interface IPolyedroService : IServiceActivation
    {
        PolyedroVersionCheckResult PolyedroVersionCheck();
        string GetPolyedroMenuXML(string language);
        bool PublishProcedure (string language);

        int ExportGroupToPolyedro(int idProcedura, GruppoFW gruppo);
        bool ExportUserToPolyedro (int idProcedura, UtenteFW utente, out int idPolyedro);
        void With(IGEConfigurationService customService);

        /// <summary>
        /// The defaults ask for the first page of up to 1000 companies, with includeDisabled off.
        /// </summary>
        PolyedroCompanyResult GetPortalCompanies(int pageSize = 1000, int pageNumber = 1, bool includeDisabled = false);

        bool Join(int alyanteCompanyId, int polyedroCompanyId);

        bool Unjoin(int alyanteCompanyId);
    }
}
