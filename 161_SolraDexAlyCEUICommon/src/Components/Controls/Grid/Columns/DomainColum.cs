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
            // Editable is still at its default when the type is chosen here, because it is
            // assigned below; boolean columns therefore get their type before their real
            // editability is known.
            Utility.SetColumnType(this, propertyDescriptor);
            Title = propertyDescriptor.Descriptions.ShortDescription;
            FieldName = propertyDescriptor.PropertyName;
            // A property order of 0 keeps the column hidden.
            Visible = propertyDescriptor.Order != 0;

            Editable = propertyDescriptor.SetModifier == Modifier.None;
        }
    }
}
