// Stand-in for the old synchronous Thrift runtime (not served): what every generated struct,
// argument, result and exception class implements.
namespace Thrift.Protocol
{
    public interface TAbstractBase
    {
        void Write(TProtocol oprot);
    }

    public interface TBase : TAbstractBase
    {
        void Read(TProtocol iprot);
    }
}
