/*
 * Describes an export column from a property descriptor. The cell type, header title and width
 * come from the descriptor's domain information and database mapping, and values are read from a
 * row by property name. Range-valued properties are exported as text, and a stored code is
 * replaced by its range description when one matches.
 */
using static SolraDex.AlyCE.Export.SpreadSheet;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using System.Linq;

namespace SolraDex.AlyCE.Export.Fields
{
    public class FieldProperty : IField
    {
        public FieldProperty(IPropertyDescriptor prop)
        {
            Property = prop;
        }

        private IPropertyDescriptor Property { get; set; }

        public virtual string PropertyName
        {
            get { return Property.PropertyName; }
        }

        public SpreadCellType Type
        {
            get
            {
                // This check comes first, so a range-valued property stays text even if its domain
                // or database type is numeric, because its value is shown as a description.
                if (Property.IsRangeValue)
                {
                    return SpreadCellType.String;
                }

                // A domain type not listed in the switch falls through to the database mapping
                // check below.
                if (Property.PropertyDomainInfo != null)
                {
                    switch (Property.PropertyDomainInfo.GEType)
                    {
                        case FormatTypeEnum.real:
                        case FormatTypeEnum.money:
                        case FormatTypeEnum.currency:
                        case FormatTypeEnum.percentage:
                        case FormatTypeEnum.quantity:
                        case FormatTypeEnum.price:
                            return SpreadCellType.Number;

                        case FormatTypeEnum.integer:
                        case FormatTypeEnum.logical:
                            return SpreadCellType.Number;
                        case FormatTypeEnum.boolean:
                            return SpreadCellType.Boolean;
                    }
                }

                if (Property.IsDBMapped)
                {
                    var dbType = Property.PropertyDBMapDescriptor.DbTypeName;
                    // Only these three database type names give a number. For example, "decimal"
                    // or "varchar" ends as String.
                    if (dbType == "int" ||
                        dbType == "bigint" ||
                        dbType == "tinyint")
                    {
                        return SpreadCellType.Number;
                    }
                    else
                    {
                        return SpreadCellType.String;
                    }
                }

                return SpreadCellType.String;
            }
        }

        public virtual string Title
        {
            get
            {
                // The title uses the description when it is not empty, then the mapped database
                // column name, then the property name.
                if (string.IsNullOrEmpty(Property.Descriptions.Description) == false)
                {
                    return Property.Descriptions.Description;
                }

                return Property.IsDBMapped
                    ? Property.PropertyDBMapDescriptor.FieldName
                    : PropertyName;
            }
        }

        public ushort Width
        {
            get
            {
                // Widths depend on Type, so a number column is 14 wide whatever its domain length.
                if (Type == SpreadCellType.DateTime)
                {
                    return 10;
                }

                if (Type == SpreadCellType.Number)
                {
                    return 14;
                }

                // A missing PropertyDomainInfo gives 20, as does a MaxLength of 5 or
                // less; e.g. 40 gives 40.
                var lunghezza = Property.PropertyDomainInfo != null ? Property.PropertyDomainInfo.MaxLength : 0;
                if (lunghezza > 5)
                {
                    return (ushort) lunghezza;
                }
                return 20;
            }
        }

        /// <summary>
        /// Returns null when the row has no value, so null and empty text stay distinct for the
        /// exporter.
        /// </summary>
        public string GetValueString(IGetPropertyValue riga)
        {
            var valore = riga.GetPropertyValue(PropertyName);
            if (valore == null)
            {
                return null;
            }

            var valoreString = valore.ToString();

            if (Property.IsRangeValue)
            {
                // The match compares strings. For example, a stored value 3 becomes "3" and is
                // compared with each range item's Value. With no match, "3" is returned unchanged.
                var rangeItem = DescriptorProvider.Instance
                    .GetRangeValueCollection(Property.PropertyDomainInfo.RangeName)
                    .FirstOrDefault(r => r.Value == valoreString);

                if (rangeItem != null)
                {
                    return rangeItem.Description;
                }
            }

            return valoreString;
        }
    }
}
