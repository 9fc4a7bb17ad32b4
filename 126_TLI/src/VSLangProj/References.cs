/*
 * Declares an enumerable COM collection of Reference objects that is imported and embedded by
 * GUID. It exposes a single Item lookup, which is also its default member.
 */
namespace VSLangProj
{
    [global::System.Runtime.InteropServices.GuidAttribute("B8758EE4-0553-4BC9-8432-440449D35C14")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface References : global::System.Collections.IEnumerable
    {
        /// <summary>
        /// The index is an object marshalled as a VARIANT, so the caller's value is passed to the
        /// COM side unchanged in type. The result is wrapped as a Reference interface.
        /// </summary>
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        Reference Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);
    }
}
