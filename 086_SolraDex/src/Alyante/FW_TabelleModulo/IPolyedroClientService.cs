/*
 * Declares a RestSharp-based client: select a service type, execute typed requests and obtain an
 * auth token.
 */
using RestSharp;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.FW_TabelleModulo
{
    public interface IPolyedroClientService : IServiceActivation
    {
        void SetServiceType(int service);
        T Execute<T>(RestRequest request, object body = null) where T : new();
        string GetTokenAuth();
    }
}
