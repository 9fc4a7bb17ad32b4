// Stand-in for the old synchronous Thrift runtime (not served): the protocol base that generated
// code reads and writes through. It also counts how deep structs nest, so that a hostile or broken
// peer cannot drive a reader into unbounded recursion.
using System;
using Thrift.Transport;

namespace Thrift.Protocol
{
    public abstract class TProtocol : IDisposable
    {
        private const int RecursionLimit = 64;

        protected TTransport trans;
        private int recursionDepth;
        private bool disposed;

        protected TProtocol(TTransport trans)
        {
            this.trans = trans;
        }

        public TTransport Transport
        {
            get { return trans; }
        }

        public void IncrementRecursionDepth()
        {
            if (recursionDepth >= RecursionLimit)
            {
                throw new TProtocolException("Depth limit exceeded");
            }
            recursionDepth++;
        }

        public void DecrementRecursionDepth()
        {
            recursionDepth--;
        }

        public void Dispose()
        {
            if (!disposed)
            {
                disposed = true;
                if (trans != null)
                {
                    trans.Dispose();
                }
            }
        }

        public abstract void WriteMessageBegin(TMessage message);
        public abstract void WriteMessageEnd();
        public abstract void WriteStructBegin(TStruct struc);
        public abstract void WriteStructEnd();
        public abstract void WriteFieldBegin(TField field);
        public abstract void WriteFieldEnd();
        public abstract void WriteFieldStop();
        public abstract void WriteListBegin(TList list);
        public abstract void WriteListEnd();
        public abstract void WriteBool(bool b);
        public abstract void WriteByte(sbyte b);
        public abstract void WriteI16(short i16);
        public abstract void WriteI32(int i32);
        public abstract void WriteI64(long i64);
        public abstract void WriteBinary(byte[] b);

        public virtual void WriteString(string s)
        {
            WriteBinary(System.Text.Encoding.UTF8.GetBytes(s));
        }

        public abstract TMessage ReadMessageBegin();
        public abstract void ReadMessageEnd();
        public abstract TStruct ReadStructBegin();
        public abstract void ReadStructEnd();
        public abstract TField ReadFieldBegin();
        public abstract void ReadFieldEnd();
        public abstract TList ReadListBegin();
        public abstract void ReadListEnd();
        public abstract TSet ReadSetBegin();
        public abstract void ReadSetEnd();
        public abstract TMap ReadMapBegin();
        public abstract void ReadMapEnd();
        public abstract bool ReadBool();
        public abstract sbyte ReadByte();
        public abstract short ReadI16();
        public abstract int ReadI32();
        public abstract long ReadI64();
        public abstract double ReadDouble();
        public abstract byte[] ReadBinary();

        public virtual string ReadString()
        {
            byte[] buf = ReadBinary();
            return System.Text.Encoding.UTF8.GetString(buf, 0, buf.Length);
        }
    }

    /// <summary>A message or value that the protocol cannot read (bad header, negative size, unknown type, nesting too deep).</summary>
    [Serializable]
    public class TProtocolException : TException
    {
        public TProtocolException(string message) : base(message)
        {
        }
    }
}
