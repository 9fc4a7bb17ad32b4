/*
 * Declares an embedded COM interface that describes one type: its name, attribute mask, member and
 * interface collections, and kind. Every property is read-only and has no managed body, so each
 * read is dispatched by its DISPID through the runtime's COM interop. Name is marked as the
 * default member and uses dispatch ID 0, so late-bound callers that read the object's default
 * value get the name. Members and Interfaces return further COM interfaces, so callers can walk
 * down from a type to its parts.
 */
using System.Reflection;
namespace TLI
{
    /// <summary>
    /// The GUID identifies the COM interface, and TypeIdentifier matches this declaration to it by
    /// that GUID rather than by assembly.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("8B217759-717D-11CE-AB5B-D41203C10000")]
    [global::System.Reflection.DefaultMemberAttribute("Name")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeIdentifierAttribute()]
    public interface TypeInfo
    {
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        string Name
        {
            // BStr marshalling turns the COM string result into a managed string.
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            get;
        }

        /// <summary>
        /// The mask comes back as a raw 16-bit value, and its bits are not decoded here.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743815)]
        short AttributeMask
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743815)]
            get;
        }

        /// <summary>
        /// A property may share its type's name in C#, so Members here refers to both.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743822)]
        Members Members
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743822)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743824)]
        Interfaces Interfaces
        {
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743824)]
            get;
        }

        /// <summary>
        /// The kind comes back as a TypeKinds enum value, so no interface marshalling is declared
        /// for it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743827)]
        TypeKinds TypeKind
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743827)]
            get;
        }
    }
}
