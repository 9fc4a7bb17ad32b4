// Stand-in for the old synchronous Thrift runtime (not served): what a generated Processor offers
// to a server loop.
using Thrift.Protocol;

namespace Thrift
{
    public interface TProcessor
    {
        /// <summary>Reads one call from iprot and writes its reply to oprot; false ends the connection.</summary>
        bool Process(TProtocol iprot, TProtocol oprot);
    }
}
