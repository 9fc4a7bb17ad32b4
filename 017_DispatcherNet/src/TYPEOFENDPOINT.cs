/*
 * End point kinds and framing protocols; SKEndPoint reports TCPSOCKTYPE and defaults to tpJSON.
 */
namespace Dispatcher.Net
{
	public enum TYPEOFENDPOINT
	{
		Undefined                = -1,				
		TCPSOCKTYPE              = 0,
	}
	
	public enum TYPEOFPROTOCOL
	{
		tpUNDEFINED 	= -1,
		tpSTRING    	= 0,
		tpJSON,
		tpBINARY
	}
	
}
