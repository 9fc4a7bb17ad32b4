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
        None = 3
    }
}
