/*
 * Describes a type for data use: its .NET Type, TypeCode and framework type code, the matching
 * DbType with whether one exists and is handled, plus the default value, nullability and .NET
 * name.
 */
using System;
using System.Data;
using Ox.Framework.Sys.Utils.Classes;

namespace Ox.Framework.Sys.Utils
{
    public interface IDefinitionType
    {
        DbType DBType { get; }
        bool IsDBType { get; }
        bool IsDbTypeGere { get; }
        bool IsSimpleType { get; }
        Type Type { get; }
        PRISATROTypeDotNet TypeDotNet { get; }
        object ValeurDefaut { get; }
        bool IsNullable { get; }
        string DotNetName { get; }
        TypeCode Code { get; }
    }
}
