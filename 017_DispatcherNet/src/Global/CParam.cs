/*
 * Host address and port that CNetClient's connect loop reads.
 */
namespace Dispatcher.Net.Global
{
	internal class CParam
	{
		public string ServerIp;
		public int ServerPort;

	}
	
}
