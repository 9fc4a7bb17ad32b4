/*
 * Passes a COM event raised before a mail is sent on to .NET handlers. The sink packs the six ref
 * arguments into a mutable event args object and raises the event under a private static key. It
 * then copies every property back into the ref arguments, so handlers can change subject, body,
 * recipients and attachments before sending continues.
 */
using System;
using System.Runtime.InteropServices;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Common;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so COM clients reach this sink
	/// only through the interfaces it implements.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class CLSFW_MAILSERVEREventSink : SolraDex.AlyCE.Interop.ComEventSink, UCOMICLSFW_MAILSERVEREvents
	{
        internal const string InterfaceID = "09350D0A-BC62-4DB8-99DC-EE7B4D500A01";

		public void BeforeSendMail(ref string Oggetto, ref string Corpo, ref string DestinatariA, ref string DestinatariCC, ref string DestinatariCCn, ref string Allegati)
		{
            BeforeSendMailEventArgs e = new BeforeSendMailEventArgs(Oggetto, Corpo, DestinatariA, DestinatariCC, DestinatariCCn, Allegati);
            // Handlers receive the sink's Sender and the args object. The copy-back runs after
            // RaiseEvent returns, so any handler change replaces the caller's value, and unchanged
            // properties are written back as they were.
            this.RaiseEvent(BeforeSendMailEvent, new object[] { this.Sender, e });
            Oggetto = e.Oggetto;
            Corpo = e.Corpo;
            DestinatariA = e.DestinatariA;
            DestinatariCC = e.DestinatariCC;
            DestinatariCCn = e.DestinatariCCn;
            Allegati = e.Allegati;
		}

		/// <summary>
		/// Identity key under which handlers for this event are registered and raised.
		/// </summary>
		private static readonly object BeforeSendMailEvent = new object();
	}
	
    /// <summary>
    /// Every property is settable so handlers can rewrite the mail data that the sink copies back.
    /// </summary>
    public class BeforeSendMailEventArgs : EventArgs
    {
        private string _Oggetto;
        private string _Corpo;
        private string _DestinatariA;
        private string _DestinatariCC;
        private string _DestinatariCCn;
        private string _Allegati;
        
        public BeforeSendMailEventArgs(string Oggetto, string Corpo, string DestinatariA, string DestinatariCC, string DestinatariCCn, string Allegati)
        {
this._Oggetto = Oggetto;
this._Corpo = Corpo;
this._DestinatariA = DestinatariA;
this._DestinatariCC = DestinatariCC;
this._DestinatariCCn = DestinatariCCn;
this._Allegati = Allegati;

        }
        
        public string Oggetto { get { return this._Oggetto; } set { this._Oggetto = value; } }
		public string Corpo { get { return this._Corpo; } set { this._Corpo = value; } }
		public string DestinatariA { get { return this._DestinatariA; } set { this._DestinatariA = value; } }
		public string DestinatariCC { get { return this._DestinatariCC; } set { this._DestinatariCC = value; } }
		public string DestinatariCCn { get { return this._DestinatariCCn; } set { this._DestinatariCCn = value; } }
		public string Allegati { get { return this._Allegati; } set { this._Allegati = value; } }
    }
}
