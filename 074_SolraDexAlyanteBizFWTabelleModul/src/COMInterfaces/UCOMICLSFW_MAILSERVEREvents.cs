/*
 * Dispatch-only COM event interface imported by GUID. BeforeSendMail is DISPID 1 and passes
 * subject, body, recipients and attachments by ref, so a handler's changes flow back to the
 * caller.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
	[ComImport]
	[Guid("09350D0A-BC62-4DB8-99DC-EE7B4D500A01")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface UCOMICLSFW_MAILSERVEREvents
	{
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		void BeforeSendMail(ref String Oggetto, ref String Corpo, ref String DestinatariA, ref String DestinatariCC, ref String DestinatariCCn, ref String Allegati);
	}
}
