/*
 * Holds a server address and port as plain public fields with no validation.
 */
namespace LoadBalancer.Net.Global
{
	internal class CParam
	{
		public string ServerIp;
		public int ServerPort;

		public CParam()
		{
		}
	}
}
