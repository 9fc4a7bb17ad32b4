/*
 * Immutable description of how a value may be converted: whether it is nullable, whether it is
 * convertible, and the target Type.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.Models
{
    public class NullableInfo
    {
        public bool IsNullable { get; private set; }

        public bool IsConvertible { get; private set;}

        public Type ConversionType { get; private set; }

        public NullableInfo(bool isNullable, bool isConvertible, Type conversionType)
        {
            // The target type is required; the two flags may take any combination.
            if(conversionType == null)
            {
                throw new ArgumentNullException("conversionType");
            }

            IsNullable = isNullable;
            IsConvertible = isConvertible;
            ConversionType = conversionType;
        }
    }
}
