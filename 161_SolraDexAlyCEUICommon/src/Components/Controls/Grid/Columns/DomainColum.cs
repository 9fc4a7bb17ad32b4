/*
 * Builds a grid column from a domain property descriptor. A null descriptor is rejected before
 * anything is read. Editability comes from the setter modifier, and the column type from
 * Utility.SetColumnType. The title comes from the short description and the field name from the
 * property name.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns {
    [DataContract]
    public class DomainColum : BaseColumn, IPropertyColumn {

        public IPropertyDescriptor PropertyDescriptor { get; internal set; }

        public DomainColum(IPropertyDescriptor propertyDescriptor)
            : base(string.Empty, string.Empty, TMSGrid.ColumnType.None) {

            if (propertyDescriptor == null) {
                throw new ArgumentNullException("propertyDescriptor");
            }

            PropertyDescriptor = propertyDescriptor;
            // Editable is assigned before the type is chosen here, so boolean columns
            // get their type from their real editability.
            Editable = propertyDescriptor.SetModifier == Modifier.None;
            Utility.SetColumnType(this, propertyDescriptor);
            Title = propertyDescriptor.Descriptions.ShortDescription;
            FieldName = propertyDescriptor.PropertyName;
            // An Order of 0 hides the column, and any other order shows it.
            Visible = propertyDescriptor.Order != 0;
        }
    }
}
