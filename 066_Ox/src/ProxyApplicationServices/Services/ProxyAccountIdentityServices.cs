/*
//
//  Description of the Ox.ProxyApplicationServices.Services.ProxyAccountIdentityServices class
//
// Project: 		DALRAREL
//
*/
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.OxDomain;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Configuration;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;
using Ox.Sys.OxModel;

namespace Ox.ProxyApplicationServices.Services
{
    ///<Summary>
    /// ProxyAccountIdentityServices is internal class
    ///</Summary>
    /// <see cref="IAccountIdentityServices"/>
    [OxRegistryApplicationService(typeof(IAccountIdentityServices))]
    sealed class ProxyAccountIdentityServices : BaseProxyApplicationService, IAccountIdentityServices
    {
        #region IAccountIdentityServices Membres

        /// <summary>
        /// Posts the identity to the server method named "AccountPropertiesGet" and reads the reply
        /// as DataResultService&lt;OxAccountIdentityProperties&gt;. CopyAndCast then turns it into
        /// a result typed with the IAccountIdentityProperties interface the contract returns.
        /// Passing this hands over the service, which carries the AppId it took on creation and its
        /// SendError event.
        /// </summary>
        public IDataResult<IAccountIdentityProperties> AccountPropertiesGet(IWSIdentity identity)
        {
            return DataResultService<OxAccountIdentityProperties>.CopyAndCast<OxAccountIdentityProperties, IAccountIdentityProperties>(InnerURLServices.CallWebMethodService<DataResultService<OxAccountIdentityProperties>, IAccountIdentityProperties>(this, "AccountPropertiesGet", identity));
        }
        #endregion
    }
}
