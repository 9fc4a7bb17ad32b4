using System;
using System.Collections.Generic;
using System.Linq;

namespace LoadBalancer.Net.LoadBalancerQueryService
{
	/// <summary>The load of one server as the rebalance rule sees it.</summary>
	public class ServerLoad
	{
		public string Key { get; set; }
		public int ClientCount { get; set; }
		public int MaximumInstances { get; set; }
		/// <summary>False for servers that may not take sessions (e.g. not authenticated).</summary>
		public bool Available { get; set; }

		public int Free
		{
			get { return MaximumInstances - ClientCount; }
		}
	}

	public class SessionMove
	{
		public string From { get; set; }
		public string To { get; set; }
		public int Sessions { get; set; }
	}

	public static class LoadBalancerQuery
	{
		/// <summary>
		/// The rebalance rule: every server holding more client sessions than its maximum hands the excess,
		/// the most loaded first, to the available servers with the most free places (a server with no
		/// maximum takes none and gives none). sourceKey/targetKey restrict the servers that give/take,
		/// maxSessions bounds the sessions moved in all. The loads are updated as the moves are planned.
		/// </summary>
		public static List<SessionMove> PlanRebalance(IList<ServerLoad> loads, string sourceKey = null, string targetKey = null, int? maxSessions = null)
		{
			var moves = new List<SessionMove>();
			var left = maxSessions ?? int.MaxValue;
			var sources = loads
				.Where(l => l.MaximumInstances > 0 && l.ClientCount > l.MaximumInstances && (sourceKey == null || l.Key == sourceKey))
				.OrderByDescending(l => l.ClientCount - l.MaximumInstances)
				.ThenBy(l => l.Key, StringComparer.Ordinal)
				.ToList();
			foreach (var source in sources)
			{
				while (left > 0 && source.ClientCount > source.MaximumInstances)
				{
					var target = loads
						.Where(l => l != source && l.Available && l.Free > 0 && (targetKey == null || l.Key == targetKey))
						.OrderByDescending(l => l.Free)
						.ThenBy(l => l.Key, StringComparer.Ordinal)
						.FirstOrDefault();
					if (target == null) return moves;
					var count = Math.Min(Math.Min(source.ClientCount - source.MaximumInstances, target.Free), left);
					source.ClientCount -= count;
					target.ClientCount += count;
					left -= count;
					moves.Add(new SessionMove { From = source.Key, To = target.Key, Sessions = count });
				}
			}
			return moves;
		}
	}
}
