// Written from the callers in this part (the original file is missing): the proxy of the
// authentication web method (TokenServices), which PelmeZaHelpers.Authentication calls.
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.ProxyApplicationServices.Services
{
    /// <summary>
    /// Sends the token of the identity; the answer holds the account data as one text, its fields
    /// separated by ';'.
    /// </summary>
    sealed class ProxyAuthenticationService : BaseProxyApplicationService
    {
        public IDataResult<string> Authentication(ProxyWSIdentity identity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<string>, IEntity>(this, "TokenServices", identity);
        }
    }
}
