// Written from the callers in this part (the original file is missing): the proxy of ICampaignTrackingApplicationService.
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
    [OxRegistryApplicationService(typeof(ICampaignTrackingApplicationService))]
    sealed class ProxyCampaignTrackingService : BaseProxyApplicationService, ICampaignTrackingApplicationService
    {
        public IDataResult<ICampaignTrackingEntity> CampaignTrackingGet(IWSIdentity identity, ICampaignTrackingEntity campaignEntity)
        {
            return DataResultService<CampaignTrackingEntity>.CopyAndCast<CampaignTrackingEntity, ICampaignTrackingEntity>(InnerURLServices.CallWebMethodService<DataResultService<CampaignTrackingEntity>, ICampaignTrackingEntity>(this, "CampaignTrackingGet", identity, campaignEntity));
        }

        public IDataResult<ICampaignTrackingListEntity> CampaignTrackingGetList(IWSIdentity identity)
        {
            return DataResultService<CampaignTrackingListEntity>.CopyAndCast<CampaignTrackingListEntity, ICampaignTrackingListEntity>(InnerURLServices.CallWebMethodService<DataResultService<CampaignTrackingListEntity>, IEntity>(this, "CampaignTrackingGetList", identity));
        }
    }
}
