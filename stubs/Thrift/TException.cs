// Stand-in for the old synchronous Thrift runtime (not served): base of every error that travels
// over Thrift, generated service exceptions included.
using System;

namespace Thrift
{
    [Serializable]
    public class TException : Exception
    {
        public TException()
        {
        }

        public TException(string message) : base(message)
        {
        }
    }
}
