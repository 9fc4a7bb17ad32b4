/*
 * Answers a request whose query has exactly one parameter. If that parameter is
 * getremoteserverlist with a non-null value, it returns the server list JSON from
 * Global.LoadBalancerServer; otherwise it returns null.
 */
using Nancy;
using Nancy.Responses;
using Nancy.Security;
using Newtonsoft.Json;
namespace QuaveVan.Webserver
{
    internal class RpcService 
    {
        private readonly string[] _request = { "getremoteserverlist" };
        public string GetRequest(NancyContext context)
        {
            string retString = null;
            if (context.Request.Query.Count != 1) return null;
            for (int i = 0; i < _request.Length; i++)
            {
                if (context.Request.Query[_request[i]].Value != null)
                {
                    // Index 0 maps to getremoteserverlist; each new name in _request needs its own
                    // branch here.
                    if (i == 0)
                    {
                        HostLog.Info("Execute RPC command GetRemoteServerList");
                        retString  = Global.LoadBalancerServer.GetRemoteServerListJSon();
                    }
                    if (retString != null) break;
                }
            }
            return retString; 
        }
    }
}
