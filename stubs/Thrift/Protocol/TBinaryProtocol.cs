// Stand-in for the old synchronous Thrift runtime (not served): the Thrift binary protocol.
// Integers are big-endian; a field is its type byte and its i16 id, a struct ends with a Stop byte;
// strings and binaries are an i32 length and the bytes (UTF-8 for strings); a list or set is its
// element type byte and an i32 count, a map its key and value type bytes and an i32 count.
// Messages are written in the strict form (i32 version|type, name, i32 seqid); both the strict
// and the older form (name, type byte, seqid) are read.
using System;
using Thrift.Transport;

namespace Thrift.Protocol
{
    public class TBinaryProtocol : TProtocol
    {
        private const uint VersionMask = 0xffff0000;
        private const uint Version1 = 0x80010000;

        private readonly byte[] buffer = new byte[8];

        public TBinaryProtocol(TTransport trans) : base(trans)
        {
        }

        public override void WriteMessageBegin(TMessage message)
        {
            WriteI32((int)(Version1 | (uint)message.Type));
            WriteString(message.Name);
            WriteI32(message.SeqID);
        }

        public override void WriteMessageEnd()
        {
        }

        public override void WriteStructBegin(TStruct struc)
        {
        }

        public override void WriteStructEnd()
        {
        }

        public override void WriteFieldBegin(TField field)
        {
            WriteByte((sbyte)field.Type);
            WriteI16(field.ID);
        }

        public override void WriteFieldEnd()
        {
        }

        public override void WriteFieldStop()
        {
            WriteByte((sbyte)TType.Stop);
        }

        public override void WriteListBegin(TList list)
        {
            WriteByte((sbyte)list.ElementType);
            WriteI32(list.Count);
        }

        public override void WriteListEnd()
        {
        }

        public override void WriteBool(bool b)
        {
            WriteByte(b ? (sbyte)1 : (sbyte)0);
        }

        public override void WriteByte(sbyte b)
        {
            buffer[0] = (byte)b;
            trans.Write(buffer, 0, 1);
        }

        public override void WriteI16(short i16)
        {
            buffer[0] = (byte)(i16 >> 8);
            buffer[1] = (byte)i16;
            trans.Write(buffer, 0, 2);
        }

        public override void WriteI32(int i32)
        {
            for (int i = 0; i < 4; i++)
            {
                buffer[i] = (byte)(i32 >> (24 - 8 * i));
            }
            trans.Write(buffer, 0, 4);
        }

        public override void WriteI64(long i64)
        {
            for (int i = 0; i < 8; i++)
            {
                buffer[i] = (byte)(i64 >> (56 - 8 * i));
            }
            trans.Write(buffer, 0, 8);
        }

        public override void WriteBinary(byte[] b)
        {
            WriteI32(b.Length);
            trans.Write(b, 0, b.Length);
        }

        public override TMessage ReadMessageBegin()
        {
            TMessage message = new TMessage();
            int size = ReadI32();
            if (size < 0)
            {
                uint version = (uint)size & VersionMask;
                if (version != Version1)
                {
                    throw new TProtocolException("Bad version in ReadMessageBegin: " + version.ToString("x8"));
                }
                message.Type = (TMessageType)(size & 0x000000ff);
                message.Name = ReadString();
                message.SeqID = ReadI32();
            }
            else
            {
                message.Name = System.Text.Encoding.UTF8.GetString(ReadBytes(size));
                message.Type = (TMessageType)ReadByte();
                message.SeqID = ReadI32();
            }
            return message;
        }

        public override void ReadMessageEnd()
        {
        }

        public override TStruct ReadStructBegin()
        {
            return new TStruct();
        }

        public override void ReadStructEnd()
        {
        }

        public override TField ReadFieldBegin()
        {
            TField field = new TField();
            field.Type = (TType)ReadByte();
            if (field.Type != TType.Stop)
            {
                field.ID = ReadI16();
            }
            return field;
        }

        public override void ReadFieldEnd()
        {
        }

        public override TList ReadListBegin()
        {
            TType elementType = (TType)ReadByte();
            return new TList(elementType, ReadSize());
        }

        public override void ReadListEnd()
        {
        }

        public override TSet ReadSetBegin()
        {
            TType elementType = (TType)ReadByte();
            return new TSet(elementType, ReadSize());
        }

        public override void ReadSetEnd()
        {
        }

        public override TMap ReadMapBegin()
        {
            TType keyType = (TType)ReadByte();
            TType valueType = (TType)ReadByte();
            return new TMap(keyType, valueType, ReadSize());
        }

        public override void ReadMapEnd()
        {
        }

        public override bool ReadBool()
        {
            return ReadByte() == 1;
        }

        public override sbyte ReadByte()
        {
            trans.ReadAll(buffer, 0, 1);
            return (sbyte)buffer[0];
        }

        public override short ReadI16()
        {
            trans.ReadAll(buffer, 0, 2);
            return (short)((buffer[0] << 8) | buffer[1]);
        }

        public override int ReadI32()
        {
            trans.ReadAll(buffer, 0, 4);
            return (buffer[0] << 24) | (buffer[1] << 16) | (buffer[2] << 8) | buffer[3];
        }

        public override long ReadI64()
        {
            trans.ReadAll(buffer, 0, 8);
            long value = 0;
            for (int i = 0; i < 8; i++)
            {
                value = (value << 8) | buffer[i];
            }
            return value;
        }

        public override double ReadDouble()
        {
            return BitConverter.Int64BitsToDouble(ReadI64());
        }

        public override byte[] ReadBinary()
        {
            return ReadBytes(ReadSize());
        }

        private int ReadSize()
        {
            int size = ReadI32();
            if (size < 0)
            {
                throw new TProtocolException("Negative length: " + size);
            }
            return size;
        }

        private byte[] ReadBytes(int count)
        {
            byte[] bytes = new byte[count];
            trans.ReadAll(bytes, 0, count);
            return bytes;
        }
    }
}
