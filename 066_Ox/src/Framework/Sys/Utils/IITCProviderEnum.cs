/*
 * Converts an enum value to text and checks whether the value belongs to the enum.
 */
using System;

namespace Ox.Framework.Sys.Utils
{
    public interface IITCProviderEnum
    {
        string ConvertTo(Type in_TypeEnum, object in_Value);

        bool IsValide(Type in_EnumType, object in_Value);
    }
}
