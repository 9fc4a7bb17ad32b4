using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Components
{
    internal abstract class BaseEnhQueryPolicy : IEnhQueryPolicy
    {
        /// <summary>
        /// Each policy instance captures the current log manager when it is created.
        /// </summary>
        protected ILogManager Logger = LogManager.Current;

        public abstract bool IsAllowed(QueryDescriptorNode node);
    }
}
