using System.Text;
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
}
