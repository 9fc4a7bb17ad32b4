using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Keeps every query node except the one whose domain type is Company, so the company field
    /// never gets a filter value.
    /// </summary>
    internal class AziendaCorrentePolicy : BaseEnhQueryPolicy
    {
        public override bool IsAllowed(QueryDescriptorNode node)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // Any other format type is allowed; only Company is skipped and logged.
            if (node.PropertyDescriptor.PropertyDomainInfo.GEType != FormatTypeEnum.Company) // on Company
            {
                return true;
            }

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Ignored QueryDescriptorNode '{0}' with GEType='Company'", node.Alias);
            }

            return false;
        }
    }
}
