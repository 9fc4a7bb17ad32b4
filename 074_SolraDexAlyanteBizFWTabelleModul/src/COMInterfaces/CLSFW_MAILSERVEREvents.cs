/*
 * Declares the BeforeSendMail event; its ComEvents attribute names CLSFW_MAILSERVEREventSink and
 * the same GUID that UCOMICLSFW_MAILSERVEREvents declares.
 */
using SolraDex.AlyCE.Interop;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
	[ComEvents(typeof(CLSFW_MAILSERVEREventSink), "09350D0A-BC62-4DB8-99DC-EE7B4D500A01")]
	public interface CLSFW_MAILSERVEREvents
	{
		event BeforeSendMailEventHandler BeforeSendMail;
	}
}
