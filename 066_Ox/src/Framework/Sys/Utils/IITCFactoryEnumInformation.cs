/*
 * Builds an enum member description from the enum type, the value and the reflected field.
 */
using System;
using System.Reflection;

namespace Ox.Framework.Sys.Utils
{
    public interface IITCFactoryEnumInformation
    {
        IITCEnumInformation BuildEnumDescription(Type in_TypofEnum, object in_Value, FieldInfo fieldInfo);
    }
}
