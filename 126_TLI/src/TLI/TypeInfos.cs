/*
 * Declares an embedded COM collection interface that extends _BaseTypeInfos and adds a 16-bit
 * indexer returning TypeInfo interfaces.
 */
namespace TLI
{
    [global::System.Runtime.InteropServices.GuidAttribute("8B21775A-717D-11CE-AB5B-D41203C10000")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface TypeInfos : _BaseTypeInfos
    {
        /// <summary>
        /// Dispatch ID 0 makes this indexer the default member, so a late-bound call with only an
        /// index resolves to it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        TypeInfo this[[global::System.Runtime.InteropServices.InAttribute()] short Index]
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            get;
        }
    }
}
