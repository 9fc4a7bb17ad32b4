// Written from the callers in this part (the original file is missing): the stream of a stream
// object (a given stream, or memory for bytes), its default factory and the read helper.
using System;
using System.IO;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>Holds a stream; it is closed on dispose unless it is to be left open.</summary>
    internal sealed class ManagerStream : IManagerStream
    {
        private Stream flux;
        private readonly bool leaveToOpen;

        public ManagerStream(Stream flux, bool leaveToOpen)
        {
            this.flux = flux;
            this.leaveToOpen = leaveToOpen;
        }

        public ManagerStream(byte[] bytesFlux)
            : this(bytesFlux == null ? null : new MemoryStream(bytesFlux, 0, bytesFlux.Length, true, true), false)
        {
        }

        public Stream Flux { get { return flux; } }
        public bool LeaveToOpen { get { return leaveToOpen; } }
        public bool FluxIsNull { get { return flux == null; } }
        public bool CanSeek { get { return flux != null && flux.CanSeek; } }
        public bool CanRead { get { return flux != null && flux.CanRead; } }
        public bool CanWrite { get { return flux != null && flux.CanWrite; } }
        public long Length { get { return flux == null ? 0 : flux.Length; } }

        public long LongPosition
        {
            get { return flux.Position; }
            set { flux.Position = value; }
        }

        public int Position
        {
            get { return checked((int)flux.Position); }
            set { flux.Position = value; }
        }

        public void Read(byte[] buffer, int offset, int count)
        {
            int read = 0;
            while (read < count)
            {
                int n = flux.Read(buffer, offset + read, count - read);
                if (n <= 0)
                    throw new EndOfStreamException();
                read += n;
            }
        }

        public void Write(byte[] buffer, int offset, int count)
        {
            flux.Write(buffer, offset, count);
        }

        public void Close()
        {
            if (flux != null && !leaveToOpen)
                flux.Close();
            flux = null;
        }

        public void Dispose()
        {
            Close();
        }
    }

    /// <summary>The default factory: the given stream, or memory for bytes.</summary>
    internal sealed class InternalFactoryStream : IFactoryManagerStream
    {
        public IManagerStream NewManagerStream(Stream stream, bool leaveToOpen)
        {
            return new ManagerStream(stream, leaveToOpen);
        }

        public IManagerStream NewManagerStream(byte[] bytesFlux)
        {
            return new ManagerStream(bytesFlux);
        }
    }

    public static class OxIOHelper
    {
        /// <summary>All the bytes of the stream, from its start when it can seek (and fromStart is set).</summary>
        public static byte[] ReadStreamToBytes(Stream stream, bool fromStart)
        {
            if (stream == null)
                throw new OxArgumentNullException("stream");
            long position = stream.CanSeek ? stream.Position : 0;
            try
            {
                if (fromStart && stream.CanSeek)
                    stream.Position = 0;
                using (MemoryStream memory = new MemoryStream())
                {
                    stream.CopyTo(memory);
                    return memory.ToArray();
                }
            }
            finally
            {
                if (stream.CanSeek)
                    stream.Position = position;
            }
        }
    }
}
