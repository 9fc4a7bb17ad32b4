/*
 * Tag proxy: it inherits the shared business-object operations, names "Tags" as its controller,
 * and adds a search of tag ids by exact name through a single GET request.
 */
using System.Net.Http;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.Utils;

namespace SolraDex.EasyCRM.EasyLink.Implementors.Proxies 
{
    public class WebApiClientTagsProxy : 
        WebApiClientBusinessObjectProxy, 
        IWebApiClientTagsProxy
    {
        public WebApiClientTagsProxy(IWebApiClientAuthentication clientAuthentication)
            :
            base(clientAuthentication)
        {
        }

        /// <summary>
        /// FindIdsByName builds its URI from this controller name.
        /// </summary>
        public override string Controller
        {
            get { return "Tags"; }
        }

        public async Task<long[]> FindIdsByName(string name, int skip = 0, int top = 100)
        {
            // For name "vip" with the defaults, the query is $filter=name eq 'vip'&$orderby=id
            // desc&$top=100&$skip=0. The name goes through EscapeODataLiteral before it is placed
            // between single quotes, and the ids are ordered highest first.
            return await HttpUtils.ExecuteRequest<long[]>(
                GetServiceUri(Controller, action: "SearchIds",
                    query: string.Format("$filter=name eq '{0}'&$orderby=id desc&$top={1}&$skip={2}", EscapeODataLiteral(name), top, skip)),
                HttpMethod.Get, ApplicationName, Options, GetAuthTokenContainer());
        }
    }
}
