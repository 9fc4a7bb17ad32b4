namespace SolraDex.AlyCE.Presentation.WPF.Behaviors
{
    /// <summary>
    /// Implemented by views that register to a region and expose its name
    /// </summary>
    public interface IViewRegionRegistration
    {
        /// <summary>
        /// Gets the name of the region.
        /// </summary>
        /// <value>The name of the region.</value>
        string RegionName { get; }
    }
}
