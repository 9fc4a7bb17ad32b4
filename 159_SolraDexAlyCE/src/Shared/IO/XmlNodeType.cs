/*
 * Node kinds for IFileXML, with the same gapped numbering as System.Xml.XmlNodeType; for example,
 * EndElement is 15.
 */
using System;

namespace SolraDex.AlyCE.Shared.IO
{
    public enum XmlNodeType
    {
        None = 0,
        Element = 1,
        Attribute = 2,
        Text = 3,
        CDATA = 4,
        ProcessingInstruction = 7,
        Comment = 8,
        DocumentType = 10,
        Whitespace = 13,
        EndElement = 15,
        XmlDeclaration = 17
    }
}
