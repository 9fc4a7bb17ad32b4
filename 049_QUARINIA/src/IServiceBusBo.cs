/*
 * COM contract with a write-only Session plus StartProcess and Terminate, each returning a bool.
 */
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true)]
    [Guid("ca6b923d-63b8-4780-8590-e53835d3a8be")]
    public interface IServiceBusBo
    {
        bool StartProcess();

        object Session { set; }

        bool Terminate();
    }
}
