// Written from the callers in this part (the original file is missing): the proxy of IOptionValuesApplicationService.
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
    [OxRegistryApplicationService(typeof(IOptionValuesApplicationService))]
    sealed class ProxyOptionValuesService : BaseProxyApplicationService, IOptionValuesApplicationService
    {
        public IDataResult<IOptionValuesEntity> OptionValuesGet(IWSIdentity identity, IOptionValuesEntity OptionValuesIdEntity)
        {
            return DataResultService<Ox.CommonApplicationServices.OptionValuesEntity>.CopyAndCast<Ox.CommonApplicationServices.OptionValuesEntity, IOptionValuesEntity>(InnerURLServices.CallWebMethodService<DataResultService<Ox.CommonApplicationServices.OptionValuesEntity>, IOptionValuesEntity>(this, "OptionValuesGet", identity, OptionValuesIdEntity));
        }
    }
}
