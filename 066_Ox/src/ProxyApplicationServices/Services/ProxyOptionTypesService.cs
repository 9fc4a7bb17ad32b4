// Written from the callers in this part (the original file is missing): the proxy of IOptionTypesApplicationService.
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
    [OxRegistryApplicationService(typeof(IOptionTypesApplicationService))]
    sealed class ProxyOptionTypesService : BaseProxyApplicationService, IOptionTypesApplicationService
    {
        public IDataResult<IOptionTypesEntity> OptionTypesGet(IWSIdentity identity, IOptionTypesEntity OptionTypesIdEntity)
        {
            return DataResultService<Ox.CommonApplicationServices.OptionTypesEntity>.CopyAndCast<Ox.CommonApplicationServices.OptionTypesEntity, IOptionTypesEntity>(InnerURLServices.CallWebMethodService<DataResultService<Ox.CommonApplicationServices.OptionTypesEntity>, IOptionTypesEntity>(this, "OptionTypesGet", identity, OptionTypesIdEntity));
        }
    }
}
