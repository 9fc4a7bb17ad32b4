/*
 * Decides, node by node, whether a query descriptor node is allowed.
 */
using System;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Components {
    public interface IEnhQueryPolicy {
        Boolean IsAllowed(QueryDescriptorNode node);
    }
}
