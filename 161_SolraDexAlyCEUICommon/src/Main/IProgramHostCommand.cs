using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Main
{
    /// <summary>
    /// Start and End bracket the lifetime of the host service.
    /// </summary>
    public interface IProgramHostCommand
    {
        /// <summary>
        /// Start the host service.
        /// </summary>
        /// <param name="sessionId">The session guid received by EVE.</param>
        /// <param name="initializationContext">The extra parameter needed for initialization.</param>
        void Start(string sessionId, string initializationContext, bool jsonMode);
        
        /// <summary>
        /// End the host service.
        /// </summary>
        void End();
    }
}
