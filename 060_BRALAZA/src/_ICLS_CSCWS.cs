/*
 * Declares the dual COM interface that PELLATEC_CSCWS implements, and fixes DISPIDs 1 to 6 for the
 * getters and setters of its three properties. COM callers set ConfigXML, Username and Password,
 * call Login, then call InvioFile or StatoFile. Each method reports failure through its ref error
 * string rather than by raising an error.
 */
using System;
using System.Runtime.InteropServices;

namespace BRALAZA
{
    /// <summary>
    /// InterfaceIsDual lets clients call through both the vtable and IDispatch, so member order and
    /// DispId values are part of the contract with clients already built against it.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _ICLS_CSCWS
    {
        //Proprietà esposta sia in scrittura che in lettura
        string ConfigXML
        {
            // The getter and setter carry separate DispIds, 1 and 2, and the other two properties
            // follow in pairs.
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(1)]
            get;
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(2)]
            set;
        }

        //Proprietà

        string Username
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(3)]
            get;
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(4)]
            set;
        }

        //Proprietà

        string Password
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(5)]
            get;
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(6)]
            set;
        }

        //Metodi

        void Login([MarshalAs(UnmanagedType.BStr)] ref string versioneservizio,
                   [MarshalAs(UnmanagedType.BStr)] ref string token,
                   [MarshalAs(UnmanagedType.BStr)] ref string error);

        //Metodi

        void StatoFile([MarshalAs(UnmanagedType.I4)] int IDFile,
                       [MarshalAs(UnmanagedType.I4)] ref int IDStato,
                       [MarshalAs(UnmanagedType.BStr)] ref string Stato,
                       [MarshalAs(UnmanagedType.Struct)] ref DateTime DataModifica,
                       [MarshalAs(UnmanagedType.BStr)] ref string error);

        /// <summary>
        /// Parameters without MarshalAs use the default COM marshalling, which for string is BSTR.
        /// The order of these 28 parameters must match the implementing method exactly.
        /// </summary>
        void InvioFile(string PercorsoFileCompleto,
                       string NomeFile,
                       string EstFile,
                       DateTime DataDoc,
                       string SezDoc,
                       string NumDoc,
                       int Esercizio,
                       string Az_IdPaese,
                       string Az_PartitaIva,
                       string Az_CodFiscale,
                       string Az_Denominazione,
                       string Az_Nome,
                       string Az_Cognome,
                       string Prod_IdPaese,
                       string Prod_PartitaIva,
                       string Prod_CodFiscale,
                       string Prod_Denominazione,
                       string Prod_Nome,
                       string Prod_Cognome,
                       string Cli_IdPaese,
                       string Cli_PartitaIva,
                       string Cli_CodFiscale,
                       string Cli_Denominazione,
                       string Cli_Nome,
                       string Cli_Cognome,
                       string TipoFile,
                       ref int IDDocInviato,
                       [MarshalAs(UnmanagedType.BStr)] ref string error);

        /// <summary>
        /// Lets COM callers remove the temporary file explicitly; it never reports an error.
        /// </summary>
        void Terminate();
    }
}
