// Written from the callers in this part (the original file is missing): the proxy of IModuleInfoServices.
// Each operation posts its entity to the web method of the same name (InnerURLServices) and reads
// the answer into the entity classes of the contract.
using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;

namespace Ox.ProxyApplicationServices.Services
{
    [OxRegistryApplicationService(typeof(IModuleInfoServices))]
    sealed class ProxyModuleInfoService : BaseProxyApplicationService, IModuleInfoServices
    {
        public IDataResult<IOxAccountModules> ModulesGet(IWSIdentity identity)
        {
            return DataResultService<OxAccountModules>.CopyAndCast<OxAccountModules, IOxAccountModules>(InnerURLServices.CallWebMethodService<DataResultService<OxAccountModules>, IEntity>(this, "ModulesGet", identity));
        }
    }
}
