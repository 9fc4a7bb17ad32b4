/*
 * Gives each Entity node whose name starts with DescrizioneLingua a custom relation that ties the
 * mapped field of its CodLinguaMg52 child to a string parameter. ApplyBefore walks the tree from
 * the root's children and does nothing for custom queries or when the policy code is listed as
 * ignored. IsNodeUsed claims CodLinguaMg52 nodes so that CleanUnused keeps the child this policy
 * depends on.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Utilities;

namespace SolraDex.AlyCE.Query.Policies
{
    public class DescrizioniLinguaQueryDescriptorPolicy : IQueryDescriptorPolicy
    {
        private static readonly ILogManager Logger = Common.Diagnostics.CommonLogManager.FrameworkInstance;

        public static string PolicyCode = "DescrizioniLinguaQueryDescriptorPolicy";

        public void ApplyBefore(QueryDescriptor query)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            if (query.IsCustomQuery)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("IsCustomQuery: policy {0} for query descriptor: {1}", PolicyCode, query.Descriptions.Default);
                }
                return;
            }

            if (query.PoliciesToIgnore.Contains(PolicyCode))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Ignored policy {0} for query descriptor: {1}", PolicyCode, query.Descriptions.Default);
                }
                return;
            }

            ChildsList<QueryDescriptorNode> childs = query.Root.Childs;
            ApplyBeforePolicyToChildList(childs);
        }

        private void ApplyBeforePolicyToChildList(ChildsList<QueryDescriptorNode> childs)
        {
            foreach (QueryDescriptorNode qdn in childs.Where(n => n.Type == QueryDescriptorNodeType.Entity && n.EntityName.StartsWith("DescrizioneLingua")))
            {
                // These continues skip only this entity, so the recursion
                // further down still runs for this child list.
                if (!qdn.Childs.Any())
                {
                    continue;
                }
                // SingleOrDefault throws InvalidOperationException if two children carry this
                // property name, and returns null if none does.
                QueryDescriptorNode qdnLang = qdn.Childs.SingleOrDefault(n => string.Equals("CodLinguaMg52", n.PropertyName));

                if (qdnLang == null)
                {
                    continue;
                }

                QueryDescriptorParameter par = new QueryDescriptorParameter
                {
                    Id = PolicyCode,
                    VarType = NodeValueDomainType.String,
                };

                // The relation uses the mapped DB field name of the CodLinguaMg52 node, not its
                // property name.
                string fixedRel = qdnLang.PropertyDescriptor.PropertyDBMapDescriptor.FieldName;

                // The assignment replaces any CustomRelation the entity node already had with this
                // single item.
                qdnLang.Parent.CustomRelation = 
                    new[] {
                          new CustomRelationItem(par, fixedRel, QueryDescriptorElementTypes.Value, QueryDescriptorElementTypes.Value) 
                              {
                                  // The initializer runs after the constructor, so ParentType ends
                                  // as Parameter while ChildType stays Value.
                                  ParentType = QueryDescriptorElementTypes.Parameter,
                                  ChildType = QueryDescriptorElementTypes.Value
                              }
                      };
            }

            // Recursion descends into every Entity and LinkedEntity child, including the
            // DescrizioneLingua nodes just handled, but not into LinkedExtension or LinkedProperty
            // nodes.
            foreach (QueryDescriptorNode qdn2 in childs)
            {
                if (qdn2.Type == QueryDescriptorNodeType.Entity || qdn2.Type == QueryDescriptorNodeType.LinkedEntity)
                {
                    ApplyBeforePolicyToChildList(qdn2.Childs);
                }
            }
        }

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

            // Unlike ApplyBefore, this check ignores IsCustomQuery and PoliciesToIgnore. Any node
            // whose PropertyName starts with CodLinguaMg52 is therefore kept by CleanUnused.
            return node.PropertyName.StartsWith("CodLinguaMg52");
        }
    }
}
