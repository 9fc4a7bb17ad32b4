using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// ICampaignTrackingEntity
    /// This contract defines a campaign tracking entity.
    /// </summary>
    public interface ICampaignTrackingEntity : IValnetiaEntity
    {
        /// <summary>
        /// Gets or sets the campaign name.
        /// </summary>
        string Name { get; set; }
    }
}
