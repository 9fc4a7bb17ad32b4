/*
 * Declares an enumerable COM collection of ParameterInfo objects that is imported and embedded by
 * GUID. Items are read through a 16-bit indexer on dispatch ID 0 and counted through Count.
 */
namespace TLI
{
    /// <summary>
    /// TypeIdentifier with this GUID lets the runtime treat this local interface as the same type
    /// as the COM interface with that GUID.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("8B21774A-717D-11CE-AB5B-D41203C10000")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface Parameters : global::System.Collections.IEnumerable
    {
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        ParameterInfo this[[global::System.Runtime.InteropServices.InAttribute()] short Index]
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743812)]
        short Count
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743812)]
            get;
        }
    }
}
