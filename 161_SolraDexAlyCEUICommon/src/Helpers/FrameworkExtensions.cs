using System;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Controllers.Panels;

namespace SolraDex.AlyCE.Services
{
    /// <summary>
    /// The forms in which the UI engine calls the framework's descriptor provider.
    /// </summary>
    public static class DescriptorProviderExtensions
    {
        /// <summary>
        /// The first saved query with the name, or null when none is saved.
        /// </summary>
        public static IQueryDescriptorItemDescriptor GetFirstQuery(this IDescriptorProvider provider, string queryName)
        {
            if (provider == null)
                throw new ArgumentNullException("provider");

            var queries = provider.FindQueries(queryName);
            return queries == null ? null : queries.FirstOrDefault();
        }
    }
}

namespace SolraDex.AlyCE.Services
{
    /// <summary>
    /// Message codes written as int literals where a long is asked for.
    /// </summary>
    public static class NumberExtensions
    {
        public static long ToLong(this int value)
        {
            return value;
        }
    }
}

namespace SolraDex.AlyCE.UI.Common.Helpers
{
    /// <summary>
    /// The forms in which the UI engine calls its controllers.
    /// </summary>
    public static class ControllerExtensions
    {
        /// <summary>
        /// Sends the container's new layout (positions and sizes of it and its children) to the
        /// client.
        /// </summary>
        public static void SendComputedLayoutDataUpdates(this IBaseController controller)
        {
            if (controller == null)
                throw new ArgumentNullException("controller");

            ((ICanSendComputedLayoutDataUpdates)controller).SendComputedLayoutDataUpdates();
        }
    }
}
