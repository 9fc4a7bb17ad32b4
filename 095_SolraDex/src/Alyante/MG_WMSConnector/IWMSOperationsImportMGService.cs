/*
 * Declares a service contract that imports a WMS operation list, reporting a boolean result, and
 * accepts a session.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.Alyante.MG_WMSConnector
{
    public interface IWMSOperationsImportMGService : IServiceActivation
    {
        bool ImportFromWMS(WMSOperationsImportOpList param);

        void SetSession(ISession session);
    }
}
