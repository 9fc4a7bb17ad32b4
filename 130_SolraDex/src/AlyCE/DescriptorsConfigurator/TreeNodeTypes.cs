namespace SolraDex.AlyCE.DescriptorsConfigurator
{
    /// <summary>
    /// Kinds of the nodes of the component tree: the group list, groups, components, business
    /// descriptors and, below a descriptor, its entities with their properties and relations.
    /// </summary>
    public enum EntityTreeNodeType
    {
        ComponentGroupListRoot,
        ComponentGroup,
        Component,
        BizDescriptor,
        EntityRoot,
        Entity,
        EntityPropertyRoot,
        EntityProperty,
        EntityInternalRelationRoot,
        EntityInternalRelation,
        EntityExternalRelationRoot,
        EntityExternalRelation,
        EmptyNode
    }

    /// <summary>State of a tree node: read from the metadata, created in the editor, or changed.</summary>
    public enum Node_State
    {
        New,
        Load,
        Modified
    }

    /// <summary>Kinds of the nodes of the range item tree: the range collection and its values.</summary>
    public enum RangeItemTreeNodeType
    {
        RangeItem,
        RangeValue
    }
}
