using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Threading.Tasks;
using LoadBalancer.Net.Commands;
using LoadBalancer.Net.LoadBalancerQueryService;
using Newtonsoft.Json.Linq;
using QuaveVan;
using QuaveVan.CalneNex;

namespace LoadBalancer.LBSocketService
{
    /// <summary>The load-balancer service of the master: rebalances the client sessions of the servers.</summary>
    internal static class TheLBS
    {
        /// <summary>
        /// Plans the moves of LoadBalancerQuery.PlanRebalance over the session data (null: the master's)
        /// and, when rebalance is true, applies them: the client counts change and each giving server,
        /// if connected, is told where to send its sessions. Returns the moves as text.
        /// </summary>
        /// <param name="sourceKey">Only this server gives sessions (null: any).</param>
        /// <param name="targetKey">Only this server takes sessions (null: any).</param>
        /// <param name="maxSessions">Sessions moved at most (null: all the excess).</param>
        /// <param name="authenticatedOnly">Only authenticated servers take sessions.</param>
        public static Task<string> RebalanceAsync(bool rebalance, string sourceKey, string targetKey, int? maxSessions,
            ConcurrentDictionary<string, SessionData> sessions, bool authenticatedOnly)
        {
            return Task.Run(() =>
            {
                var entries = (sessions ?? Global.GlobalSessionDataDictionary).ToArray()
                    .Where(e => e.Value?.Server != null)
                    .ToDictionary(e => e.Key, e => e.Value);
                var loads = entries.Select(e => new ServerLoad
                {
                    Key = e.Key,
                    ClientCount = e.Value.Sessions,
                    MaximumInstances = e.Value.Server.MaximumInstances,
                    Available = !authenticatedOnly || e.Value.Authenticated
                }).ToList();
                var moves = LoadBalancerQuery.PlanRebalance(loads, sourceKey, targetKey, maxSessions);
                if (rebalance)
                {
                    foreach (var move in moves)
                    {
                        var from = entries[move.From];
                        var to = entries[move.To];
                        from.ClientCount -= move.Sessions;
                        to.ClientCount += move.Sessions;
                        if (from.Host != null && from.Host.IsConnected)
                        {
                            from.Host.Send(SocketModule.Response(LbCommands.Rebalance, new JObject
                            {
                                { "From", move.From },
                                { "To", move.To },
                                { "BaseUri", to.Server.BaseUri },
                                { "Sessions", move.Sessions }
                            }, null));
                        }
                        HostLog.Info($"{DateTime.Now} Rebalance: {move.Sessions} session(s) from {move.From} to {move.To}");
                    }
                }
                // Plain text: the caller logs it through string.Format, where braces would not do.
                return $"{moves.Count} move(s) {(rebalance ? "done" : "planned")}" +
                       string.Concat(moves.Select(m => $"; {m.Sessions} session(s) {m.From} -> {m.To}"));
            });
        }
    }
}
