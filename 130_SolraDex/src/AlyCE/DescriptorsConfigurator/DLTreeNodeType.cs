/*
 * Lists the five kinds of tree node; DLElement.Serialize uses the kind to choose brackets,
 * separators and name prefixes.
 */
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator
{
    public enum DLTreeNodeType
    {
        Root,
        InternalNode,
        ExternalNode,
        InternalRelation,
        ExternalRelation
    }
}
