/*
 * Declares an XML file that acts as both a reader and a writer on top of IFile. Reading moves a
 * cursor with Read and the MoveTo... methods, then exposes the current node through NodeName,
 * NodeType, Value, Depth and the attribute accessors, and converts content with the typed
 * ReadContentAs... methods. Writing pairs start and end calls for the document and its elements,
 * while WriteState reports the writer's progress and Formatting controls indentation.
 */
using System;

namespace SolraDex.AlyCE.Shared.IO
{
    public interface IFileXML : IFile
    {
        EncodingType EncodingCharset { set; get; }

        Int32 AttributeCount { get; }
        Int32 Depth { get; }
        Boolean EOF { get; }
        Boolean HasAttributes { get; }
        Boolean HasValue { get; }
        Boolean IsEmptyElement { get; }
        String Item(int index);
        String ItemByName(string name);
        Int32 LineNumber { get; }
        Int32 LinePosition { get; }
        String NodeName { get; }
        /// <summary>
        /// NodeType and WriteState use this namespace's own XmlNodeType and XmlWriteState enums,
        /// not the System.Xml types.
        /// </summary>
        XmlNodeType NodeType { get; }
        String Value { get; }
        XmlWriteState WriteState { get; }

        String GetAttribute(Int32 index);
        String GetAttributeByName(string name);

        Boolean IsStartElement();

        Boolean IsStartElementByName(string name);

        void MoveToAttribute(Int32 index);

        void ModeToAttributeByName(string name);

        XmlNodeType MoveToContent();
        Boolean MoveToElement();

        Boolean MoveToFirstAttribute();

        Boolean MoveToNextAttribute();

        Boolean Read();
        Boolean ReadContentAsBoolean();
        DateTime ReadContentAsDateTime();
        Decimal ReadContentAsDecimal();
        Double ReadContentAsDouble();
        Single ReadContentAsFloat();
        Int32 ReadContentAsInt();
        Int64 ReadContentAsLong();

        object ReadContentAsObject();
        String ReadContentAsString();

        object ReadElementString(string name);
        void ReadStartElement(string name);

        void ReadEndElement();

        XmlFormatting Formatting { set; get; }

        void WriteStartDocument();

        void WriteEndDocument();

        void WriteComment(string text);

        void WriteStartElement(string name);

        void WriteEndElement();

        void WriteElementString(string name, string text);

        void WriteAttributeString(string localName, string value);

        void WriteWhitespace(string ws);

        void WriteCData(string text);

        void Flush();
    }
}
