using System;

namespace SolraDex.AlyCE.Common.Helpers
{
    /// <summary>
    /// Rappresenta le informazioni relative ad un Type che potrebbe implementare <c>Nullable</c>.
    /// </summary>
    public class NullableInfo
    {
        /// <summary>
        /// Ottiene un valore indicante se un Type rappresenta un <c>Nullable</c>.
        /// </summary>
        public bool IsNullable { get; private set; }

        /// <summary>
        /// Ottiene un valore indicante se un Type implemnta Convertible.
        /// </summary>
        public bool IsConvertible { get; private set; }
        
        /// <summary>
        /// Ottiene un valore indicante di quale tipo e' il Type.
        /// </summary>
        public Type ConversionType { get; private set; }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="NullableInfo"/>. 
        /// </summary>
        /// <param name="isNullable">Valore indicante se un Type rappresenta un <c>Nullable</c>.</param>
        /// <param name="isConvertible">Valore indicante se un Type implemnta Convertible.</param>
        /// <param name="conversionType">Valore indicante di quale tipo e' il Type.</param>
        public NullableInfo(bool isNullable, bool isConvertible, Type conversionType)
        {
            // For a Nullable<T> this holds T, otherwise the type itself, as
            // ReflectionHelper.GetNullableInfo passes it.
            if (conversionType == null)
                throw new ArgumentNullException("conversionType");

            // Properties are set only here, so an instance does not change after construction.
            this.IsNullable = isNullable;
            this.IsConvertible = isConvertible;
            this.ConversionType = conversionType;
        }
    }
}
