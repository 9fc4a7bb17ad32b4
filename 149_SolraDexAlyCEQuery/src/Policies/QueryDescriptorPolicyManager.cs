/*
 * Combines the three policies into one. ApplyBefore first removes every clause marked with the
 * system filter type and then runs each policy in list order. ApplyAfter runs each policy in the
 * same order, and IsNodeUsed is true when any policy claims the node.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Query.Policies
{
    /// <summary>
    /// Implementa una policy aggregata da gestire per la classe QueryDescriptor.
    /// </summary>
    sealed class QueryDescriptorPolicyManager : IQueryDescriptorPolicy
    {
        private readonly IList<IQueryDescriptorPolicy> _policies;

        public QueryDescriptorPolicyManager()
        {
            // ApplyBefore and ApplyAfter run the policies in this sequence.
            _policies = new List<IQueryDescriptorPolicy>
                { 
                    new AziendaCorrenteQueryDescriptorPolicy(),
                    new DescrizioniLinguaQueryDescriptorPolicy(),
                    new RegisteredPluginsQueryDescriptorPolicy()
                };
        }

        public void ApplyBefore(QueryDescriptor query)
        {
            ClearsFilters(query);

            foreach (IQueryDescriptorPolicy p in _policies)
            {
                p.ApplyBefore(query);
            }
        }

        /// <summary>
        /// Pulisce i filtri impostati ai sistemi dalle policies
        /// </summary>
        /// <param name="query">QueryDescriptor</param>
        private void ClearsFilters(QueryDescriptor query)
        {
            // ToList takes a snapshot first, so removing clauses does not alter the sequence being
            // enumerated.
            foreach (QueryDescriptorClauseElement c in query.ClauseRoot.Where(c => c.FilterType == PolicyCode.PoliciesFilterType).ToList())
            {
                query.ClauseRoot.Remove(c);
            }
        }

        public void ApplyAfter(QueryDescriptor query, QueryResult result)
        {
            foreach (IQueryDescriptorPolicy p in _policies)
            {
                p.ApplyAfter(query, result);
            }
        }

        public bool IsNodeUsed(QueryDescriptor query, QueryDescriptorNode node)
        {
            // Any stops at the first policy that returns true.
            return _policies.Any(p => p.IsNodeUsed(query, node));
        }
    }
}
