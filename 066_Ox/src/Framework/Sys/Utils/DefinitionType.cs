// Written from the callers in this part (the original file is missing): the definition of a
// .NET type for the framework (kind, database type, default value).
using System;
using System.Data;
using Ox.Framework.Sys.Utils.Classes;

namespace Ox.Framework.Sys.Utils
{
    internal sealed class PRISATRODefinitionType : IDefinitionType
    {
        private readonly Type type;
        private readonly Type underlying;
        private readonly PRISATROTypeDotNet typeDotNet;
        private readonly DbType dbType;
        private readonly bool isDbType;

        public PRISATRODefinitionType(Type type)
        {
            if (type == null)
                throw new PRISATROArgNullException("type");
            this.type = type;
            underlying = Nullable.GetUnderlyingType(type) ?? type;
            isDbType = true;
            switch (Type.GetTypeCode(underlying))
            {
                case TypeCode.Int16: typeDotNet = PRISATROTypeDotNet.tdn_I16; dbType = DbType.Int16; break;
                case TypeCode.Int32: typeDotNet = PRISATROTypeDotNet.tdn_I32; dbType = DbType.Int32; break;
                case TypeCode.Int64: typeDotNet = PRISATROTypeDotNet.tdn_I64; dbType = DbType.Int64; break;
                case TypeCode.UInt16: typeDotNet = PRISATROTypeDotNet.tdn_U16; dbType = DbType.UInt16; break;
                case TypeCode.UInt32: typeDotNet = PRISATROTypeDotNet.tdn_U32; dbType = DbType.UInt32; break;
                case TypeCode.UInt64: typeDotNet = PRISATROTypeDotNet.tdn_U64; dbType = DbType.UInt64; break;
                case TypeCode.Boolean: typeDotNet = PRISATROTypeDotNet.tdn_Bool; dbType = DbType.Boolean; break;
                case TypeCode.String: typeDotNet = PRISATROTypeDotNet.tdn_String; dbType = DbType.String; break;
                case TypeCode.DateTime: typeDotNet = PRISATROTypeDotNet.tdn_DateTime; dbType = DbType.DateTime; break;
                case TypeCode.Byte: typeDotNet = PRISATROTypeDotNet.tdn_Byte; dbType = DbType.Byte; break;
                case TypeCode.SByte: typeDotNet = PRISATROTypeDotNet.tdn_SByte; dbType = DbType.SByte; break;
                case TypeCode.Char: typeDotNet = PRISATROTypeDotNet.tdn_Char; dbType = DbType.StringFixedLength; break;
                case TypeCode.Decimal: typeDotNet = PRISATROTypeDotNet.tdn_Decimal; dbType = DbType.Decimal; break;
                case TypeCode.Single: typeDotNet = PRISATROTypeDotNet.tdn_Single; dbType = DbType.Single; break;
                case TypeCode.Double: typeDotNet = PRISATROTypeDotNet.tdn_Double; dbType = DbType.Double; break;
                default:
                    if (underlying == typeof(Guid)) { typeDotNet = PRISATROTypeDotNet.tdn_GUID; dbType = DbType.Guid; }
                    else if (underlying == typeof(TimeSpan)) { typeDotNet = PRISATROTypeDotNet.tdn_TimeStamp; dbType = DbType.Time; }
                    else
                    {
                        isDbType = false;
                        dbType = DbType.Object;
                        if (typeof(PRISATROObject).IsAssignableFrom(underlying))
                            typeDotNet = PRISATROTypeDotNet.tdn_PRISATROObject;
                        else if (typeof(PRISATROBaseObject).IsAssignableFrom(underlying))
                            typeDotNet = PRISATROTypeDotNet.tdn_PRISATROBaseObject;
                        else
                            typeDotNet = PRISATROTypeDotNet.tdn_Object;
                    }
                    break;
            }
        }

        public DbType DBType { get { return dbType; } }
        public bool IsDBType { get { return isDbType; } }
        public bool IsDbTypeGere { get { return isDbType; } }
        public bool IsSimpleType { get { return isDbType || underlying.IsEnum; } }
        public Type Type { get { return type; } }
        public PRISATROTypeDotNet TypeDotNet { get { return typeDotNet; } }
        public bool IsNullable { get { return !type.IsValueType || Nullable.GetUnderlyingType(type) != null; } }
        public string DotNetName { get { return type.FullName; } }
        public TypeCode Code { get { return Type.GetTypeCode(underlying); } }

        /// <summary>The default value of the type: null for references and nullables, zero otherwise.</summary>
        public object ValeurDefaut
        {
            get { return IsNullable ? null : Activator.CreateInstance(type); }
        }
    }
}
