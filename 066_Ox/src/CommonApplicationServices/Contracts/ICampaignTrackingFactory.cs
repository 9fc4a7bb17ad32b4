namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// ICampaignTrackingFactory
    /// This contract defines the campaign tracking factory.
    /// </summary>
    public interface ICampaignTrackingFactory
    {
        /// <summary>
        /// NewCampaignTrackingEntity
        /// </summary>
        ICampaignTrackingEntity NewCampaignTrackingEntity();

        /// <summary>
        /// NewCampaignTrackingListEntity
        /// </summary>
        ICampaignTrackingListEntity NewCampaignTrackingListEntity();
    }
}
