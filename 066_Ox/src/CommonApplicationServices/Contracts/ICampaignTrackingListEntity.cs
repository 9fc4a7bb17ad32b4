using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// ICampaignTrackingListEntity
    /// This contract defines a list of campaign tracking entities.
    /// </summary>
    public interface ICampaignTrackingListEntity : IEntity
    {
        /// <summary>
        /// Gets the campaign tracking list.
        /// </summary>
        ICampaignTrackingEntity[] CampaignTrackingList { get; }
    }
}
