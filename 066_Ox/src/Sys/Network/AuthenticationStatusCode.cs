// Written from the callers in this part (the original file is missing).
namespace Ox.Sys.Network
{
    /// <summary>The status of an authentication, with the codes of StatusCodeHelper.</summary>
    public enum AuthenticationStatusCode
    {
        Authorized = StatusCodeHelper.Authorized,
        Unauthorized = StatusCodeHelper.Unauthorized,
    }
}
