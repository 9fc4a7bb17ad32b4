/*
 * Proxy modes: no proxy, a user-defined proxy, or the ProxyIE mode.
 */
namespace Ox.Framework.Sys.Network.HTTPTransport
{
    public enum HTTPProxyType
    {
        None,
        ProxyUser,
        ProxyIE
    }

}
