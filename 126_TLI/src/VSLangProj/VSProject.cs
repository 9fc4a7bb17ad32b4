/*
 * Declares an embedded COM interface whose only member returns a project's References collection.
 */
namespace VSLangProj
{
    [global::System.Runtime.InteropServices.GuidAttribute("2CFB826F-F6BF-480D-A546-95A0381CC411")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface VSProject
    {
        /// <summary>
        /// Dispatch ID 1 is fixed by the COM interface, so late-bound calls to References depend on
        /// it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        References References
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1)]
            get;
        }
    }
}
