/*
 * Bridges COM event callbacks into managed events. Each callback packs its arguments into an
 * event-args object and hands it, with Sender, to the inherited RaiseEvent under that event's
 * static key. It then copies the possibly changed values back into its ref parameters, so handlers
 * can cancel or rewrite what the COM caller does next.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Diagnostics.CodeAnalysis;
using SolraDex.AlyCE.Interop;
#pragma warning disable 1591
namespace SolraDex.Alyante.Biz.MG_Documenti
{
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class CLSMG_STDOCUMENTIEventSink : ComEventSink, UCOMICLSMG_STDOCUMENTIEvents
    {
        internal const string InterfaceID = "55D3C224-642B-41D8-8F47-A3BCBF0BA746";
        /// <summary>
        /// The object is only ever used by reference, as the lookup key passed to RaiseEvent.
        /// Giving each event its own instance keeps the keys apart.
        /// </summary>
        private static readonly object BeforeSendToFaxEvent = new Object();
        public void BeforeSendToFax(ref bool Cancel)
        {
            BeforeSendToFaxEventArgs e = new BeforeSendToFaxEventArgs(Cancel);
            RaiseEvent(BeforeSendToFaxEvent, new object[] { Sender, e });
            // The value is copied back after RaiseEvent returns, so a handler that sets Cancel
            // reaches the COM caller through the ref parameter.
            Cancel = e.Cancel;
        }

        private static readonly object BeforeSendMediaEvent = new Object();
        public void BeforeSendMedia(ref bool Cancel, ref ICollection Prm_Stampante)
        {
            BeforeSendMediaEventArgs e = new BeforeSendMediaEventArgs(Cancel, Prm_Stampante);
            RaiseEvent(BeforeSendMediaEvent, new object[] { Sender, e });
            Cancel = e.Cancel;
            Prm_Stampante = e.Prm_Stampante;
        }

        private static readonly object BeforeSendMailEvent = new Object();
        public void BeforeSendMail(ref string Oggetto, ref string Corpo, ref string DestinatariA, ref string DestinatariCC, ref string DestinatariCCn, ref string Allegati)
        {
            BeforeSendMailEventArgs e = new BeforeSendMailEventArgs(Oggetto, Corpo, DestinatariA, DestinatariCC, DestinatariCCn, Allegati);
            RaiseEvent(BeforeSendMailEvent, new object[] { Sender, e });
            Oggetto = e.Oggetto;
            Corpo = e.Corpo;
            DestinatariA = e.DestinatariA;
            DestinatariCC = e.DestinatariCC;
            DestinatariCCn = e.DestinatariCCn;
            Allegati = e.Allegati;
        }

        private static readonly object DataTransferEvent = new Object();
        public void DataTransfer(object Data)
        {
            DataTransferEventArgs e = new DataTransferEventArgs(Data);
            // Unlike the other callbacks, nothing is written back here, because Data is passed by
            // value.
            RaiseEvent(DataTransferEvent, new object[] { Sender, e });
        }
    }

    /// <summary>
    /// Mutable holder for the fax cancel flag. The sink reads Cancel back after raising, so the
    /// setter is what lets a handler cancel.
    /// </summary>
    internal class BeforeSendToFaxEventArgs : EventArgs
    {
        private bool _Cancel;

        internal BeforeSendToFaxEventArgs(bool Cancel)
        {
            _Cancel = Cancel;
        }

        internal bool Cancel
        {
            get
            {
                return _Cancel;
            }
            set
            {
                _Cancel = value;
            }
        }


    }
}

#pragma warning restore 1591
