/*
 * Column for a query select element. Type, width and value conversion come from the node's
 * property descriptor, while the column name is the select alias and the title is the node's
 * description. The base value lookup therefore reads rows by alias.
 */
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.Export.Fields
{
    public class FieldQuerySelect : FieldProperty, IField
    {
        public FieldQuerySelect(QueryDescriptorSelectElement selectNode)
            : base(selectNode.Node.PropertyDescriptor)
        {
            SelectNode = selectNode;
        }

        private QueryDescriptorSelectElement SelectNode { get; set; }

        public override string PropertyName
        {
            get { return SelectNode.Alias; }
        }

        public override string Title
        {
            get { return SelectNode.Node.Description; }
        }
    }
}
