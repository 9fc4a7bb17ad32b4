/*
 * Declares the COM interface that managed code uses to drive a native component. It has write-only
 * string properties (CodiceDitta, NomeServer, NomeDB, UserIdDB, PasswordDB, GruppoUtenti,
 * UtenteCorrente, PwdUtente), an Inizializza call returning bool and a read-only ServiceBus
 * object. Each member carries a DispId so late-bound IDispatch callers can find it by number.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BRINOVO
{
    /// <summary>
    /// The Guid must equal the component's interface IID. As a dual interface, declaration order
    /// fixes the vtable slots, so never reorder or insert members. (Built in the BRINOVO interop
    /// stand-in, stubs/BRINOVO, with the coclass.)
    /// </summary>
    [ComImport, Guid("D77A03FA-B3A3-429B-8051-81A6F8D0A57B")]
    public interface _CLSIE_NUCLEO
    {
        /// <summary>
        /// The string goes by reference as a BSTR marshaled both ways, so the component may replace
        /// the caller's variable; every setter below follows this pattern.
        /// </summary>
        [DispId(1745027083)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_CodiceDitta([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027081)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_NomeServer([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027080)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_NomeDB([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027079)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_UserIdDB([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027078)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_PasswordDB([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027077)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_GruppoUtenti([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027076)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_UtenteCorrente([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        [DispId(1745027096)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void set_PwdUtente([In, Out, MarshalAs(UnmanagedType.BStr)] ref string value);

        /// <summary>
        /// C# callers that omit the argument pass true, because the default is stored as
        /// optional-parameter metadata.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Inizializza([In] bool SingolaCrittografia = true);

        [DispId(1745027109)]
        object ServiceBus
        {
            // The getter returns an IDispatch pointer typed as object, so callers must use late
            // binding, such as dynamic or reflection, to reach its members.
            [return: MarshalAs(UnmanagedType.IDispatch)]
            [DispId(1745027109)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
    }
}
