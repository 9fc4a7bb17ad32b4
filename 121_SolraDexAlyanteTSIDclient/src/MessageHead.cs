/*
 * Maps the XML "Head" element for use with XmlSerializer, with each string property becoming a
 * same-named child element.
 */
using System;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
    [XmlRoot(ElementName = "Head")]
    public class MessageHead
    {
        /// <summary>
        /// XmlSerializer needs this public parameterless constructor to build instances when
        /// reading.
        /// </summary>
        public MessageHead() { }

        [XmlElement]
        public string Module { get; set; }

        [XmlElement]
        public string Command { get; set; }

        [XmlElement]
        public string User { get; set; }

        [XmlElement]
        public string CallIdentifier { get; set; }

        [XmlElement]
        public string ApplicationCode { get; set; }

        [XmlElement]
        public string ApplicationCaller { get; set; }

        [XmlElement]
        public string Version { get; set; }
    }
}
