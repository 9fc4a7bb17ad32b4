using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// One condition: property, comparer and value. FieldName and UniqueId are filled by the data
    /// layer when it turns the condition into SQL.
    /// </summary>
    [DataContract]
    public class SearchElement : SearchNode
    {
        [DataMember]
        public string PropertyName { get; set; }

        [DataMember]
        public SearchComparer Comparer { get; set; }

        [DataMember]
        public object Value { get; set; }

        public string FieldName { get; set; }

        public int UniqueId { get; set; }

        /// <summary>
        /// Puts the value before the field in the SQL comparison ("@p &lt; [field]").
        /// </summary>
        public bool Flip { get; set; }

        /// <summary>
        /// Incomplete while no property is named.
        /// </summary>
        public override bool IsNotCompleted()
        {
            return string.IsNullOrEmpty(PropertyName);
        }

        public override string GetDescription(IGetDescription provider)
        {
            if (provider == null) throw new ArgumentNullException("provider");
            return string.Format("{0} {1} {2}",
                provider.GetDescriptionByFieldName(PropertyName),
                GetFiltriComparerDescription(Comparer),
                provider.GetValueDescriptionByFieldName(PropertyName, Value));
        }

        public override string ToString()
        {
            return string.Format("{0} {1} {2} {3}", Operator, PropertyName, Comparer, Value);
        }
    }
}
