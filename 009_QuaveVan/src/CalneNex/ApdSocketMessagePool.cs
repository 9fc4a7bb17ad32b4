/*
 * Holds no state; LoadBalancerServer hands one to request modules.
 */
using System.Collections.Concurrent;
using QuaveVan.Interface;
using apd.Sockets;

namespace QuaveVan.CalneNex
{
    internal class APDSocketMessagePool
    {
        public APDSocketMessagePool()
        {
        }
    }
}
