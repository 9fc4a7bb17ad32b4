/*
 * Builds a grid column from a query select element. Visibility comes from the element's Hidden
 * flag and the title from its node description. Editability and column type come from the property
 * descriptor reached through the node, and an optional band is attached. The field name falls back
 * to the query alias until one is set explicitly.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns {
    [DataContract]
    public class QueryColumn : BaseColumn, IPropertyColumn {

        /// <summary>
        /// The query node is a data member, and FieldName, PropertyDescriptor and Alias are all
        /// derived from it.
        /// </summary>
        [DataMember]
        internal QueryDescriptorSelectElement QueryDescriptorNode { get; set; }

        private string _fieldName;

        public QueryColumn(QueryDescriptorSelectElement queryNode, BaseBand band = null)
            : base(string.Empty, string.Empty, TMSGrid.ColumnType.None) {

            if (queryNode == null) {
                throw new ArgumentNullException("queryNode");
            }

            QueryDescriptorNode = queryNode;
            Visible = !QueryDescriptorNode.Hidden;

            // PropertyDescriptor is read through QueryDescriptorNode, so the node must be assigned
            // first. Editable must also be set before SetColumnType, which reads it for boolean
            // columns.
            Editable = PropertyDescriptor.SetModifier == Modifier.None;
            Utility.SetColumnType(this, PropertyDescriptor);
            Title = QueryDescriptorNode.Node.Description;
            Band = band;
        }

        public override string FieldName {
            get {
                // Setting FieldName to null or "" brings back the alias fallback.
                if (string.IsNullOrEmpty(_fieldName)) {
                    return QueryDescriptorNode.Alias;
                }

                return _fieldName;
            }
            set {
                _fieldName = value;
            }
        }

        public IPropertyDescriptor PropertyDescriptor {
            get { return QueryDescriptorNode.Node.PropertyDescriptor; }
        }

        /// <summary>
        /// Alias returns FieldName, so an explicitly set field name replaces the query alias here
        /// as well.
        /// </summary>
        public string Alias {
            get { return FieldName; }
        }
    }
}
