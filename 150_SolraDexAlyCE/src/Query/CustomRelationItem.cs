/*
 * Plain mutable pair describing a relation. The parent and child sides are untyped objects, and
 * each has a QueryDescriptorElementTypes saying how it is compared, which is CompareToField unless
 * the caller passes another type.
 */
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.Query
{
    public class CustomRelationItem
    {
        public CustomRelationItem(object parentProperty, object childProperty, QueryDescriptorElementTypes parentType=QueryDescriptorElementTypes.CompareToField, QueryDescriptorElementTypes childType=QueryDescriptorElementTypes.CompareToField)
        {
            ParentProperty = parentProperty;
            ChildProperty = childProperty;
            ParentType = parentType;
            ChildType = childType;
        }

        public object ParentProperty { get; set; }
        public object ChildProperty { get; set; }
        public QueryDescriptorElementTypes ParentType { get; set; }
        public QueryDescriptorElementTypes ChildType { get; set; }
    }
}
