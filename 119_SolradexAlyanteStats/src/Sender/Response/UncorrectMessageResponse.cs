/*
 * Model of an error reply; it always reports failure. ResponseSerializer fills it by hand from
 * child elements, so its XML attributes matter only if the class is run through XmlSerializer.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats.Sender.Response
{
    [XmlType("xml")]
    public class UncorrectMessageResponse : BaseResponse
    {
        /// <summary>
        /// Detail and Eta start as empty objects, so they are not null unless they are set later.
        /// </summary>
        public UncorrectMessageResponse()
        {
            Detail = new GenericElement();
            Eta = new GenericElement();
        }

        public override bool IsSuccess()
        {
            return false;
        }

        [XmlAttribute("type")]
        public string Type { get; set; }
        [XmlAttribute("error")]
        public string Error { get; set; }
        [XmlAttribute("message")]
        public string Message { get; set; }
        [XmlAttribute("ticket")]
        public string Ticket { get; set; }
        [XmlAttribute("detail")]
        public GenericElement Detail { get; set; }
        [XmlAttribute("ETA")]
        public GenericElement Eta { get; set; }
    }

    public class GenericElement
    {
        public GenericElement() { }

        public string Temp { get; set; }
    }
}
