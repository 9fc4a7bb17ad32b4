/*
 * Holds one search condition for serialization: a logical operator, property name, comparer and
 * value. The constructors chain into the parameterless one, so Operator starts as And. Map turns
 * the object into a SearchElement.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class SearchElementDTO : ICloneable
    {
        /// <summary>
        /// Copies the four properties one to one, and returns null for a null dto.
        /// </summary>
        internal static SearchElement Map(SearchElementDTO dto)
        {
			if (dto != null)
			{
				return new SearchElement()
				{
					Operator = dto.Operator,
					PropertyName = dto.PropertyName,
					Comparer = dto.Comparer,
					Value = dto.Value
				};
			}
			else
				return null;
        }

		public SearchElementDTO()
		{
			this.Operator = SearchLogicalOperators.And;
		}

		/// <summary>
		/// Uses SearchComparer.Equal as the comparer.
		/// </summary>
		public SearchElementDTO(string propertyName, object value)
			: this(propertyName, SearchComparer.Equal, value)
		{
			
		}

		public SearchElementDTO(string propertyName, SearchComparer comparer, object value)
			: this()
		{
			this.PropertyName = propertyName;
			this.Comparer = comparer;
			this.Value = value;
		}

		[DataMember]
        public SearchLogicalOperators Operator { get; set; }
        [DataMember]
        public string PropertyName { get; set; }
        [DataMember]
        public SearchComparer Comparer { get; set; }
        [DataMember]
        public object Value { get; set; }

        /// <summary>
        /// The copy is shallow, so both objects share the same Value reference.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }
}
