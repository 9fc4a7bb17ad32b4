/*
 * Wraps a CLSFW_XMLFILE behind the shared IFileXML interface, so callers can read and write XML
 * through one object without referencing the framework type. Every member forwards to the wrapped
 * object. The only work done here is converting enums: encoding values go through ToShared and
 * ToFw, while node type, formatting and write state use plain casts between the shared enums and
 * the framework or System.Xml ones. Reading follows a pull pattern: Read or MoveToContent
 * positions the cursor, and the node and attribute properties then describe the current node.
 */
using System;
using SolraDex.AlyCE.Shared.IO;
using FWBO_RESOURCE;

namespace SolraDex.AlyCE.IO
{
    internal class FileXMLAdapter : FileAdapter, IFileXML
    {
        /// <summary>
        /// Used by the typed members below; it is set once by the constructor and is not null
        /// afterwards.
        /// </summary>
        private CLSFW_XMLFILE _file = null;

        public FileXMLAdapter()
            : this(new CLSFW_XMLFILE())
        {
        }

        public FileXMLAdapter(CLSFW_XMLFILE file)
            : base(file)
        {
            // Null is replaced with a new CLSFW_XMLFILE so every forwarded call has a target; the
            // base constructor still receives the argument as passed.
            if (file == null)
            {
                file = new CLSFW_XMLFILE();
            }

            _file = file;
        }

        #region IXMLFile Membros

        public int AttributeCount
        {
            get
            {
                return _file.AttributeCount;
            }
        }

        public int Depth
        {
            get
            {
                return _file.Depth;
            }
        }

        public EncodingType EncodingCharset
        {
            get
            {
                // The ToShared extension maps the framework encoding value to the shared
                // EncodingType, and the setter maps it back with ToFw.
                return _file.EncodingCharset.ToShared();
            }
            set
            {
                _file.EncodingCharset = value.ToFw();
            }
        }

        public Boolean EOF
        {
            get
            {
                return _file.EOF;
            }
        }

        public XmlFormatting Formatting
        {
            get
            {
                // The cast keeps the numeric value. The shared XmlFormatting members must
                // therefore match System.Xml.Formatting value for value, or a setting would be
                // written back as a different one.
                return (XmlFormatting)_file.Formatting;
            }
            set
            {
                _file.Formatting = (System.Xml.Formatting)value;
            }
        }

        public Boolean HasAttributes
        {
            get
            {
                return _file.HasAttributes;
            }
        }

        public Boolean HasValue
        {
            get
            {
                return _file.HasValue;
            }
        }

        public Boolean IsEmptyElement
        {
            get
            {
                return _file.IsEmptyElement;
            }
        }

        public Int32 LineNumber
        {
            get
            {
                return _file.LineNumber;
            }
        }

        public Int32 LinePosition
        {
            get
            {
                return _file.LinePosition;
            }
        }

        public String NodeName
        {
            get
            {
                return _file.NodeName;
            }
        }

        public XmlNodeType NodeType
        {
            get
            {
                // This is also a numeric cast, so the shared XmlNodeType values have to line up
                // with those of the framework node type.
                return (XmlNodeType)_file.NodeType;
            }
        }

        public String Value
        {
            get
            {
                return _file.Value;
            }
        }

        public XmlWriteState WriteState
        {
            get
            {
                return (XmlWriteState)_file.WriteState;
            }
        }

        public void Flush()
        {
            _file.Flush();
        }

        public String GetAttribute(Int32 index)
        {
            return _file.GetAttribute(index);
        }

        public String GetAttributeByName(String name)
        {
            return _file.GetAttributeByName(name);
        }

        public Boolean IsStartElement()
        {
            return _file.IsStartElement();
        }

        public Boolean IsStartElementByName(String name)
        {
            return _file.IsStartElementByName(name);
        }

        public String Item(Int32 index)
        {
            // The positional lookup goes through the wrapped object's default indexer.
            return _file[index];
        }

        public String ItemByName(String name)
        {
            // The named lookup calls get_ItemByName directly, which is the accessor method of an
            // indexed property on the wrapped type.
            return _file.get_ItemByName(name);
        }

        public void ModeToAttributeByName(String name)
        {
            _file.ModeToAttributeByName(name);
        }

        public void MoveToAttribute(Int32 index)
        {
            _file.MoveToAttribute(index);
        }

        public XmlNodeType MoveToContent()
        {
            // The wrapped result is cast to the shared XmlNodeType with the same numeric mapping
            // as NodeType.
            return (XmlNodeType)_file.MoveToContent();
        }

        public Boolean MoveToElement()
        {
            return _file.MoveToElement();
        }

        public Boolean MoveToFirstAttribute()
        {
            return _file.MoveToFirstAttribute();
        }

        public Boolean MoveToNextAttribute()
        {
            return _file.MoveToNextAttribute();
        }

        /// <summary>
        /// Advances the wrapped reader and passes its Boolean back unchanged, so a loop on Read
        /// ends when the wrapped object returns false.
        /// </summary>
        public Boolean Read()
        {
            return _file.Read();
        }

        public Boolean ReadContentAsBoolean()
        {
            return _file.ReadContentAsBoolean();
        }

        public DateTime ReadContentAsDateTime()
        {
            return _file.ReadContentAsDateTime();
        }

        public Decimal ReadContentAsDecimal()
        {
            return _file.ReadContentAsDecimal();
        }

        public Double ReadContentAsDouble()
        {
            return _file.ReadContentAsDouble();
        }

        public float ReadContentAsFloat()
        {
            return _file.ReadContentAsFloat();
        }

        public Int32 ReadContentAsInt()
        {
            return _file.ReadContentAsInt();
        }

        public Int64 ReadContentAsLong()
        {
            return _file.ReadContentAsLong();
        }

        public Object ReadContentAsObject()
        {
            return _file.ReadContentAsObject();
        }

        public String ReadContentAsString()
        {
            return _file.ReadContentAsString();
        }

        public Object ReadElementString(String name)
        {
            // The result is returned typed as Object, exactly as the wrapped call gives it, with
            // no conversion.
            return _file.ReadElementString(name);
        }

        public void ReadEndElement()
        {
            _file.ReadEndElement();
        }

        public void ReadStartElement(String name)
        {
            _file.ReadStartElement(name);
        }

        public void WriteAttributeString(String localName, String value)
        {
            _file.WriteAttributeString(localName, value);
        }

        public void WriteCData(String text)
        {
            _file.WriteCData(text);
        }

        public void WriteComment(String text)
        {
            _file.WriteComment(text);
        }

        public void WriteElementString(String name, String text)
        {
            _file.WriteElementString(name, text);
        }

        public void WriteEndDocument()
        {
            _file.WriteEndDocument();
        }

        public void WriteEndElement()
        {
            _file.WriteEndElement();
        }

        /// <summary>
        /// The writing members add no checks of their own, so the order of start, element and end
        /// calls is whatever the wrapped object accepts.
        /// </summary>
        public void WriteStartDocument()
        {
            _file.WriteStartDocument();
        }

        public void WriteStartElement(String name)
        {
            _file.WriteStartElement(name);
        }

        public void WriteWhitespace(String ws)
        {
            _file.WriteWhitespace(ws);
        }

        #endregion IXMLFile Membros
    }
}
