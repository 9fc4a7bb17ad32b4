/*
 * Managed event view of the COM source interface; ComEvents ties it to CLSMG_STDOCUMENTIEventSink
 * using the GUID of UCOMICLSMG_STDOCUMENTIEvents.
 */
using System.Runtime.CompilerServices;
using SolraDex.AlyCE.Interop;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
  [ComEvents(typeof(CLSMG_STDOCUMENTIEventSink), "55D3C224-642B-41D8-8F47-A3BCBF0BA746")]
  internal interface CLSMG_STDOCUMENTIEvents
  {
    event BeforeSendToFaxEventHandler BeforeSendToFax;
    event BeforeSendMediaEventHandler BeforeSendMedia;
    event BeforeSendMailEventHandler BeforeSendMail;
    event DataTransferEventHandler DataTransfer;
  }
}
