// Written from the callers in this part (the original file is missing): the service through
// which an application domain hands its service address (ContextUrl) to the others.
namespace Ox.ProxyApplicationServices.RuntimeServices.Contracts
{
    public interface IOxProxyService
    {
        /// <summary>The context of the service address (ContextUrl.GetStringContext).</summary>
        string GetContext { get; }
    }
}
