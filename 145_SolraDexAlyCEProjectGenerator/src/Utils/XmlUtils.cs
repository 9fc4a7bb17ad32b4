/*
 * Serializes any object to an XML string with XmlSerializer, writing ASCII-encoded bytes to a
 * memory stream and decoding them back as ASCII.
 */
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
  /// <summary>
  ///   Can Serialize types.
  /// </summary>
  public static class XmlUtils
    {
        public static string Serialize<T>(T source)
        {
            // XmlSerializer requires T to be a public type with a public parameterless
            // constructor.
            var xmlser = new XmlSerializer(typeof (T));
            string txtXml;
            MemoryStream stream = null;

            try
            {
                stream = new MemoryStream();
                
                using (var xmlw = new XmlTextWriter(stream, Encoding.ASCII))
                {
                    xmlser.Serialize(xmlw, source);
                    txtXml = AsciiByteArrayToString(stream.ToArray());
                }
            }
            finally
            {
                // The stream is disposed here even when serialization throws; disposing it again
                // after the writer has closed it is harmless.
                if (stream != null)
                {
                    stream.Dispose();
                }
            }

            return txtXml;
        }

        private static string AsciiByteArrayToString(byte[] characters)
        {
            var encoding = new ASCIIEncoding();
            return encoding.GetString(characters);
        }
    }
}
