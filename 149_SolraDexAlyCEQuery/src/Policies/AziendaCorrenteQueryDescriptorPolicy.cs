/*
 * Adds an equality filter against a parameter for each direct child of the query root whose
 * property AziendaCorrentePolicyHelper reports as an Azienda property. IsNodeUsed claims such
 * nodes under a root, so pruning keeps them. Each added clause carries the system filter type,
 * which lets the policy manager strip it before the next application. Listing PolicyCode in
 * PoliciesToIgnore turns off both the filter and the claim.
 */
using System;
using SolraDex.AlyCE.MetaData.Helpers;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Query.Policies
{
    class AziendaCorrenteQueryDescriptorPolicy : IQueryDescriptorPolicy
    {
        private static readonly ILogManager Logger = Common.Diagnostics.CommonLogManager.FrameworkInstance;

        internal static string PolicyCode = "AziendaCorrenteQueryDescriptorPolicy";

        public void ApplyBefore(QueryDescriptor query)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            if (query.PoliciesToIgnore.Contains(PolicyCode))
            {
                return;
            }

            // Only the root's direct children are examined; deeper nodes never get this filter.
            foreach (QueryDescriptorNode node in query.Root.Childs)
            {
                if (AziendaCorrentePolicyHelper.IsAziendaProperty(node.PropertyDescriptor))
                {
                    if (query.IsCustomQuery && Logger.IsInfoEnabled())
                    {
                        Logger.Info("QueryDescriptor IsCustomQuery '{0}' filtro per azienda, la colonna deve essere nella SELECT sql", query.Descriptions.Default);
                    }

                    QueryDescriptorClauseGroup root = query.ClauseRoot;
                    // The parameter is identified by the policy code and typed Number; no value is
                    // assigned to it here.
                    IQueryDescriptorParameter parameter = new QueryDescriptorParameter
                    {
                        Id = PolicyCode,
                        VarType = NodeValueDomainType.Number
                    };

                    QueryDescriptorClauseElement clauseElement = root.AddCompareToParameter(node, CompareOperators.Equal, parameter);
                    // Marking the clause System lets QueryDescriptorPolicyManager.ClearsFilters
                    // remove it on the next ApplyBefore, so repeated executions do not stack
                    // duplicate filters.
                    clauseElement.FilterType = Policies.PolicyCode.PoliciesFilterType;
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Filter added: {0}", clauseElement);
                    }
                }
            }
        }

        /// <summary>
        /// Only validates its arguments; the policy changes nothing after execution.
        /// </summary>
        public void ApplyAfter(QueryDescriptor query, QueryResult result)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            if (result == null)
            {
                throw new ArgumentNullException("result");
            }
        }

        public bool IsNodeUsed(QueryDescriptor query, QueryDescriptorNode node)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            if (query.PoliciesToIgnore.Contains(PolicyCode))
            {
                return false;
            }

            // Mirrors ApplyBefore: only nodes whose parent is a root can be claimed.
            if (node.Parent == null || !node.Parent.IsRoot)
            {
                return false;
            }

            return AziendaCorrentePolicyHelper.IsAziendaProperty(node.PropertyDescriptor);
        }
    }
}
