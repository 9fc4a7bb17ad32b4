// Stand-in for apd.Sockets (see ApdSocket.cs): the per-message deflate extension. Each message is
// compressed on its own (no window shared between messages), as raw DEFLATE data.
using System.IO;
using System.IO.Compression;
using System.Text;
using apd.Sockets.Extensibility;

namespace apd.Sockets.Deflate
{
    public class ApdSocketDeflateExtension : ApdSocketMessageExtension
    {
        public const string ExtensionName = "permessage-deflate";

        public override string Name
        {
            get { return ExtensionName; }
        }

        internal static byte[] Compress(string message)
        {
            using (var output = new MemoryStream())
            {
                using (var deflate = new DeflateStream(output, CompressionMode.Compress, true))
                {
                    var bytes = Encoding.UTF8.GetBytes(message);
                    deflate.Write(bytes, 0, bytes.Length);
                }
                return output.ToArray();
            }
        }

        /// <summary>Inflates one message; data cut after its last block (RFC 7692) is closed with an empty stored block.</summary>
        internal static string Inflate(byte[] data, bool appendTail)
        {
            var input = new MemoryStream();
            input.Write(data, 0, data.Length);
            if (appendTail) input.Write(new byte[] { 0, 0, 0xFF, 0xFF }, 0, 4);
            input.Position = 0;
            using (var inflate = new DeflateStream(input, CompressionMode.Decompress))
            using (var reader = new StreamReader(inflate, Encoding.UTF8))
                return reader.ReadToEnd();
        }
    }
}
