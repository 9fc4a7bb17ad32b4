/*
 * Turns raw reply text into a BaseResponse. Any text before "<?xml" is dropped, the rest is loaded
 * as a document and the root's type child chooses the path. "error" builds an
 * UncorrectMessageResponse from child elements; "statistics" passes the inner XML of the data
 * element to Serializer. Any exception, including empty input, becomes an UnknownResponse carrying
 * the raw text.
 */
using System;
using System.Xml;
using Solradex.Alyante.Stats.Fwk;
using Solradex.Alyante.Stats.Sender.Response;
namespace Solradex.Alyante.Stats.Sender.Response
{
    public class ResponseSerializer
    {
        public static BaseResponse DeserializeResponse(string resp)
        {
            try
            {
                return TryToDeserializeResponse(resp);
            }
            catch (Exception e)
            {
                return new UnknownResponse(resp,e);
            }
        }

        private static BaseResponse TryToDeserializeResponse(string resp)
        {
            if (string.IsNullOrEmpty(resp)) { throw new Exception("Risposta vuota"); }
            BaseResponse result;
            // With no "<?xml" IndexOf gives -1 and Substring throws, which the caller turns into
            // UnknownResponse; otherwise a prefix such as transport text before the declaration is
            // cut off.
            var respWithHeader = resp.Substring(resp.IndexOf("<?xml"));
            var doc = new XmlDocument();
            doc.LoadXml(respWithHeader);
            // The path is relative to the document, so the root element must be named xml and have
            // a type child.
            var msgTypeNodes = doc.SelectNodes("xml/type");
            if (msgTypeNodes == null || msgTypeNodes.Count == 0)
                throw new Exception("Risposta non riconosciuta: " + resp);
            if (msgTypeNodes[0].InnerText == "error")
                result = DeserializeUncorrectMsgResponse(doc);
            else if (msgTypeNodes[0].InnerText == "statistics")
                result = DeserializeCorrectMsgResponse(doc);
            else
                throw new Exception("Campo type della risposta non riconosciuto: " + resp);
            return result;
        }

        private static CorrectMessageResponse DeserializeCorrectMsgResponse(XmlDocument doc)
        {
            CorrectMessageResponse result = null;
            var innerXml = string.Empty;
            // Index 1 assumes the declaration is child 0 and the xml root is child 1; if several
            // data elements exist, the last one wins.
            foreach (XmlNode node in doc.ChildNodes[1].ChildNodes)
            {
                if (node.Name == "data")
                {
                    innerXml = node.InnerXml;
                }
            }
            // May be null when no class accepts the inner root element, and that null is returned
            // as is rather than as UnknownResponse.
            result = Serializer<CorrectMessageResponse>.Deserialize(innerXml);
            return result;
        }

        private static UncorrectMessageResponse DeserializeUncorrectMsgResponse(XmlDocument doc)
        {
            UncorrectMessageResponse result = new UncorrectMessageResponse();
            // Only type, error, message and ticket children are copied; others are ignored and a
            // repeated name keeps its last value.
            foreach (XmlNode node in doc.ChildNodes[1].ChildNodes)
            {
                if (node.Name == "type")
                {
                    result.Type = node.InnerText;
                }
                else if (node.Name == "error")
                {
                    result.Error = node.InnerText;
                }
                else if (node.Name == "message")
                {
                    result.Message = node.InnerText;
                }
                else if (node.Name == "ticket")
                {
                    result.Ticket = node.InnerText;
                }
            }
            return result;
        }
    }
}
