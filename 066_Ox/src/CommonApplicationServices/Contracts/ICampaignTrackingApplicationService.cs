using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// ICampaignTrackingApplicationService
    /// This contract defines the campaign tracking service.
    /// </summary>
    [MelneLinInfos(localId: 59, Name = "CampaignTrackingServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "CampaignTrackingServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "CampaignTrackingServices")]
    public interface ICampaignTrackingApplicationService : IApplicationService
    {
        /// <summary>
        /// CampaignTrackingGet
        /// Retrieve a campaign tracking entity.
        /// </summary>
        [MelneLinMethodInfos(orderId: 0, localId: 54010, Name = "CampaignTrackingGet")]
        IDataResult<ICampaignTrackingEntity> CampaignTrackingGet(IWSIdentity identity, ICampaignTrackingEntity campaignEntity);

        /// <summary>
        /// CampaignTrackingGetList
        /// Retrieve the list of campaign tracking entities.
        /// </summary>
        [MelneLinMethodInfos(orderId: 0, localId: 54020, Name = "CampaignTrackingGetList")]
        IDataResult<ICampaignTrackingListEntity> CampaignTrackingGetList(IWSIdentity identity);
    }
}
