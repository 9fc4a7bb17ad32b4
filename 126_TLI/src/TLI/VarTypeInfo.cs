/*
 * Declares an embedded COM interface that describes a variable's type through three read-only
 * values: a linked TypeInfo, a pointer level and a TliVarType. VarType has dispatch ID 0 and is
 * also marked as the default member, so late-bound code reading the object's default value gets
 * that type code.
 */
namespace TLI
{
    [global::System.Runtime.InteropServices.GuidAttribute("8B21774B-717D-11CE-AB5B-D41203C10000")]
    [global::System.Reflection.DefaultMemberAttribute("VarType")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface VarTypeInfo
    {
        /// <summary>
        /// The returned TypeInfo is marshalled as a COM interface, so its own properties are also
        /// read through interop.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743811)]
        TypeInfo TypeInfo
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743811)]
            get;
        }

        /// <summary>
        /// The pointer level is a 16-bit count read directly from the COM side.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743816)]
        short PointerLevel
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743816)]
            get;
        }

        /// <summary>
        /// The value is returned as a TliVarType enum, so no extra marshalling attribute is needed.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        TliVarType VarType
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            get;
        }
    }
}
