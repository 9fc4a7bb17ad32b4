namespace LoadBalancer.Net.Commands
{
	/// <summary>
	/// Keys of the messages between the load-balancer master and the servers connected to its socket.
	/// A request is the inside of a JSON object, without its outer braces, e.g.
	/// "associate":{"Guidkey":"..."},"id":"1" (the master wraps what it reads in braces).
	/// </summary>
	public static class LbCommands
	{
		/// <summary>A server joins: its identification and the number of client sessions it holds.</summary>
		public const string Associate = "associate";

		/// <summary>Sent by the master to a server that is to hand client sessions to another server.</summary>
		public const string Rebalance = "rebalance";
	}
}
