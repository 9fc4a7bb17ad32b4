using System;
using System.Text;
using System.Threading.Tasks;
using Nancy;

namespace WPF_Dispatch.NancyWebServer
{
    /// <summary>GET /admin/?command[=value]: the RPC commands of RpcService (one query parameter each).</summary>
    public class AdminModule : NancyModule
    {
        public AdminModule() : base("/admin")
        {
            Get["/"] = _ =>
            {
                var answer = new RpcService().GetRequest(Context);
                if (answer == null) return HttpStatusCode.NotImplemented;
                var bytes = Encoding.UTF8.GetBytes(answer);
                var json = answer.StartsWith("{") || answer.StartsWith("[");
                return new Response
                {
                    ContentType = json ? "application/json" : "text/plain",
                    Contents = s => s.Write(bytes, 0, bytes.Length)
                };
            };
        }
    }

    /// <summary>
    /// The restart of the dispatcher's servers (?restart): Nancy disposes the items of a request's
    /// context once its answer is written, and then the servers restart.
    /// </summary>
    internal sealed class RestartAfterAnswer : IDisposable
    {
        public void Dispose()
        {
            Task.Run(() => WpfGlobal.RestartServer?.Invoke());
        }
    }
}
