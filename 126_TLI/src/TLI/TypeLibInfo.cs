using System;
using System.Collections;

namespace TLI
{
    /// <summary>
    /// The loaded type library: its name and its type infos (1-based).
    /// </summary>
    public interface TypeLibInfo
    {
        string Name { get; }

        short TypeInfoCount { get; }

        TypeInfos TypeInfos { get; }
    }

    /// <summary>
    /// Base of the TLI collections of type infos.
    /// </summary>
    public interface _BaseTypeInfos : IEnumerable
    {
    }

    /// <summary>
    /// Entry point of the TypeLib information library (tlbinf32.dll, COM class TLI.TLIApplication,
    /// Windows only): reads a type library from a file.
    /// </summary>
    public class TLIApplication
    {
        public TypeLibInfo TypeLibInfoFromFile(string fileName)
        {
            var type = Type.GetTypeFromProgID("TLI.TLIApplication", true);
            var application = Activator.CreateInstance(type);
            return (TypeLibInfo)type.InvokeMember("TypeLibInfoFromFile", System.Reflection.BindingFlags.InvokeMethod, null, application, new object[] { fileName });
        }
    }

    /// <summary>
    /// Kinds of type info (the values of the COM TYPEKIND enumeration).
    /// </summary>
    public enum TypeKinds
    {
        TKIND_ENUM = 0,
        TKIND_RECORD = 1,
        TKIND_MODULE = 2,
        TKIND_INTERFACE = 3,
        TKIND_DISPATCH = 4,
        TKIND_COCLASS = 5,
        TKIND_ALIAS = 6,
        TKIND_UNION = 7,
    }

    /// <summary>
    /// Variant types of members and parameters (the values of the COM VARENUM enumeration).
    /// </summary>
    [Flags]
    public enum TliVarType
    {
        VT_EMPTY = 0,
        VT_NULL = 1,
        VT_I2 = 2,
        VT_I4 = 3,
        VT_R4 = 4,
        VT_R8 = 5,
        VT_CY = 6,
        VT_DATE = 7,
        VT_BSTR = 8,
        VT_DISPATCH = 9,
        VT_ERROR = 10,
        VT_BOOL = 11,
        VT_VARIANT = 12,
        VT_UNKNOWN = 13,
        VT_DECIMAL = 14,
        VT_I1 = 16,
        VT_UI1 = 17,
        VT_UI2 = 18,
        VT_UI4 = 19,
        VT_I8 = 20,
        VT_UI8 = 21,
        VT_INT = 22,
        VT_UINT = 23,
        VT_VOID = 24,
        VT_HRESULT = 25,
        VT_PTR = 26,
        VT_SAFEARRAY = 27,
        VT_CARRAY = 28,
        VT_USERDEFINED = 29,
        VT_LPSTR = 30,
        VT_LPWSTR = 31,
        VT_CLSID = 72,
        VT_VECTOR = 0x1000,
        VT_ARRAY = 0x2000,
        VT_BYREF = 0x4000,
    }
}
