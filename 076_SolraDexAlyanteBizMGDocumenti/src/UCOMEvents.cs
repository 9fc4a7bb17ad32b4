/*
 * COM dispatch source interface for the document-printing component's events, together with the
 * managed delegates and the tsTipoEsportazione export-format enum used by CLSMG_STDOCUMENTI.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Uses the same GUID as the ComEvents attribute on CLSMG_STDOCUMENTIEvents.
    /// </summary>
    [ComImport]
    [Guid("55D3C224-642B-41D8-8F47-A3BCBF0BA746")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    internal interface UCOMICLSMG_STDOCUMENTIEvents
    {

        /// <summary>
        /// Cancel is passed by reference, so a value a handler assigns is visible to the caller
        /// after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void BeforeSendToFax(ref bool Cancel);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void BeforeSendMedia(ref bool Cancel, ref ICollection Prm_Stampante);
        /// <summary>
        /// The DispIds are not in declaration order: BeforeSendMail is 4 and DataTransfer is 3.
        /// Dispatch calls are matched by DispId, so these numbers must not change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void BeforeSendMail(ref string Oggetto, ref string Corpo, ref string DestinatariA, ref string DestinatariCC, ref string DestinatariCCn, ref string Allegati);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void DataTransfer(object Data);
    }

    internal delegate void BeforeSendToFaxEventHandler(object sender, BeforeSendToFaxEventArgs e);

    internal delegate void BeforeSendMediaEventHandler(object sender, BeforeSendMediaEventArgs e);

    internal delegate void BeforeSendMailEventHandler(object sender, BeforeSendMailEventArgs e);

    internal delegate void DataTransferEventHandler(object sender, DataTransferEventArgs e);

    /// <summary>
    /// Values are explicit, from 0 to 9, and FormatoEsportazioneStampa carries them, so renumbering
    /// a member changes what a stored value means.
    /// </summary>
    internal enum tsTipoEsportazione
    {

        tsFileTesto = 0,

        tsFileCrystalReport = 1,

        tsFileExcelconIntestazione = 2,

        tsFileExcelsenzaIntestazione = 3,

        tsFileHtml = 4,

        tsFileRtf = 5,

        tsFileWord = 6,

        tsFileAcrobat = 7,

        tsFileExcelconIntestazione50 = 8,

        tsFileExcelsenzaIntestazione50 = 9,
    }  
}
