using System;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Tipologia di valorizzazione  del Where Element 
    /// </summary>
    [Serializable]
    public enum QueryDescriptorElementTypes
    {
        /// <summary>
        /// Where Element valorizzato ad un valore fisso 
        /// </summary>
        CompareToValue = 0,
        /// <summary>
        /// Where Element valorizzato ad una variabile di tipo parametrico 
        /// </summary>
        CompareToParameter = 1,
        /// <summary>
        /// Where Element valorizzato ad un campo parametrico 
        /// </summary>
        CompareToField = 2,
        /// <summary>
        /// Valore indefinito 
        /// </summary>
        None = 3,
        // Names of the same kinds used by the executors (151), the query manager and the policies
        // (149): a field, a fixed value (Where), a parameter, and the comparison without a right
        // side (IsNull/Ordinal: Null and NotNull, whose value is null).
        Field = CompareToField,
        Constant = CompareToValue,
        Parameter = CompareToParameter,
        Where = CompareToValue,
        IsNull = None,
        Ordinal = None,
        // The language policy names its column side Value: the right side is a column name.
        Value = CompareToField
    }
}
