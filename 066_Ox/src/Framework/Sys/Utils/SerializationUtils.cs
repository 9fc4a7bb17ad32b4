/*
 * Converts objects to and from SOAP, binary and XML forms, working on files, streams, byte arrays
 * and strings. Most save and load methods build their own formatter or XmlSerializer on each call.
 * The multi-type XML loaders instead take serializers from a shared cache keyed by Type, which
 * FromTypes fills, and InnerLoadXml then uses the first serializer that accepts the document's
 * root element. XML held in strings passes through regexes compiled once in the static
 * constructor: GetReaderXML strips the declaration before parsing, and SaveXMLToStr rewrites the
 * declared encoding to UTF-8. Stream overloads take a leaveToOpen flag that decides whether the
 * stream is closed in their finally block, while file overloads close the files they open.
 */
namespace Ox.Framework.Sys.Utils {
    using System.Xml;
    using System.Xml.Serialization;
    using System.Text.RegularExpressions;
    using System.Runtime.Serialization.Formatters.Soap;
    using System.Runtime.Serialization.Formatters.Binary;
    using System;
    using System.IO;
    using System.Collections;
    using System.Collections.Generic;
    using System.Text;
    using Ox.Framework.Sys.Interfaces;
    
    
    public static class SerializationUtils {
        
        /// <summary>
        /// Matches a self-closing element that carries an attribute of the form prefix:nil="true",
        /// with spaces or tabs allowed around each part, together with leading blanks and the line
        /// breaks that follow. For example, the text `  &lt;Price xsi:nil="true" /&gt;` plus its
        /// CRLF is matched as one unit, which SupNullElement then removes.
        /// </summary>
        public const string CST_SupNilElement = "[ \\t]*<[^<].*([ \\t]*\\:[ \\t]*nil[ \\t]*\\=[ \\t]*\"[ \\t]*true[ \\t]*\").*/>[\\r\\n]*";
        
        /// <summary>
        /// Matches an opening tag, exactly one whitespace character, then a closing tag, as in
        /// `&lt;Name&gt; &lt;/Name&gt;`.
        /// </summary>
        public const string CST_SupEmtyBalise = "<[^<].*>[ \\t\n\r]</.*>";
        
        private const string STR_Stream = "stream";
        
        private const string STR_FileStream = "fileStream";
        
        private const string STR_Type = "type";
        
        private const string STR_Instance = "instance";
        
        private static Regex _SupNilElement;
        
        private static Regex _SupEmtyBalise;
        
        /// <summary>
        /// Maps a Type to the XmlSerializer built for it. FromTypes is the only method that reads
        /// or fills this cache, so the single-type methods below do not share its entries.
        /// </summary>
        private static Hashtable _XmlSerializersCache;
        
        /// <summary>
        /// Holds a single mapping from the empty prefix to the empty namespace, built by
        /// InitEmptyNameSpace.
        /// </summary>
        public static XmlSerializerNamespaces EmptyNameSpace;
        
        /// <summary>
        /// Lazily matches anything from `&lt;?` to the next `?&gt;`, ignoring case, so it removes
        /// the XML declaration and any other processing instruction.
        /// </summary>
        private static Regex _SupEncodingXML;
        
        /// <summary>
        /// Matches from the word encoding through the closing quote of its value, staying on one
        /// line because Multiline is not set. For example, it matches `encoding="utf-16"` in
        /// `&lt;?xml version="1.0" encoding="utf-16"?&gt;`.
        /// </summary>
        private static Regex _EncodingXML;
        
        private const string cst_EncodingXmlFormat = "encoding=\"{0}\"";
        
        private const string cst_XMLEmptyFormat = "{0}";
        
        private const string cst_XMLArrayFormat = "ArrayOf{0}";
        
        /// <summary>
        /// Builds every shared regex and the cache once, before any static member of this class is
        /// used. Compiled regexes cost more to create but are faster on each later Replace.
        /// </summary>
        static SerializationUtils() {
            _SupNilElement = new Regex(CST_SupNilElement, (RegexOptions.Multiline | RegexOptions.Compiled));
            _SupEmtyBalise = new Regex(CST_SupEmtyBalise, (RegexOptions.Multiline | RegexOptions.Compiled));
            // Hashtable.Synchronized locks each individual read and write, because several threads
            // can call FromTypes at the same time.
            _XmlSerializersCache = Hashtable.Synchronized(new Hashtable());
            EmptyNameSpace = InitEmptyNameSpace();
            _SupEncodingXML = new Regex("<\\?[^<]+?\\?>", (RegexOptions.IgnoreCase | RegexOptions.Compiled));
            _EncodingXML = new Regex("(\\bencoding\\b.*=.*[^?>]\")", (RegexOptions.IgnoreCase | RegexOptions.Compiled));
        }
        
        /// <summary>
        /// Returns one serializer per requested type, in the same order as the arguments. A type
        /// seen for the first time gets a new XmlSerializer, which is stored and reused on later
        /// calls. An empty argument list gives an empty array.
        /// </summary>
        private static XmlSerializer[] FromTypes(params Type[] types) {
            List<XmlSerializer> returnValues = new List<XmlSerializer>(types.Length);
            foreach (Type t in types) {
                if ((_XmlSerializersCache.Contains(t) == false)) {
                    _XmlSerializersCache[t] = new XmlSerializer(t);
                }
                returnValues.Add(((XmlSerializer)(_XmlSerializersCache[t])));
            }
            return returnValues.ToArray();
        }
        
        private static XmlSerializerNamespaces InitEmptyNameSpace() {
            XmlSerializerNamespaces returnValue = new XmlSerializerNamespaces();
            returnValue.Add(string.Empty, string.Empty);
            return returnValue;
        }
        
        /// <summary>
        /// FileMode.Create creates the file or truncates an existing one, so any earlier content is
        /// lost. The file is closed in finally even when Serialize throws.
        /// </summary>
        public static void SaveObjectSOAP(string fileName, object O) {
            FileStream fromS = new FileStream(fileName, System.IO.FileMode.Create);
            SoapFormatter soap = new SoapFormatter();
            try {
                soap.Serialize(fromS, O);
            }
            finally {
                fromS.Close();
                fromS.Dispose();
            }
        }
        
        /// <summary>
        /// Builds the serializer from the runtime type of O, so a derived instance is written with
        /// its own members. StreamWriter(fileName) overwrites the file and writes UTF-8.
        /// </summary>
        public static void SaveObjectXML(string fileName, object O) {
            XmlSerializer xml = new XmlSerializer(O.GetType());
            StreamWriter sw = new StreamWriter(fileName);
            try {
                xml.Serialize(sw, O);
            }
            finally {
                sw.Close();
                sw.Dispose();
            }
        }
        
        /// <summary>
        /// Checks context, then stream, then instance, then writability, so a caller that passes
        /// several bad arguments sees the exception for the first of these.
        /// </summary>
        public static void SaveObjectToStream(Stream stream, IITCContextFormatter context, object instance, bool leaveToOpen) {
            if ((context == null)) {
                throw new PRISATROArgNullException("context");
            }
            if ((stream == null)) {
                throw new PRISATROArgNullException(STR_Stream);
            }
            if ((instance == null)) {
                throw new PRISATROArgNullException(STR_Instance);
            }
            if ((stream.CanWrite == false)) {
                throw new PRISATROArgumentException("Not stream.CanWrite");
            }
            BinaryFormatter bformatter = new BinaryFormatter();
            try {
                // The context receives the formatter before serialization starts, so any settings
                // it applies are in effect for this Serialize call.
                context.SetContextFormatter(bformatter);
                bformatter.Serialize(stream, instance);
            }
            finally {
                // The stream is closed here only when the caller gave up ownership. This also
                // happens when serialization throws.
                if ((leaveToOpen == false)) {
                    stream.Close();
                    stream.Dispose();
                }
            }
        }
        
        public static void SaveObjectToStream(Stream stream, object instance, bool leaveToOpen) {
            if ((stream == null)) {
                throw new PRISATROArgNullException(STR_Stream);
            }
            if ((instance == null)) {
                throw new PRISATROArgNullException(STR_Instance);
            }
            if ((stream.CanWrite == false)) {
                throw new PRISATROArgumentException("Not stream.CanWrite");
            }
            BinaryFormatter bformatter = new BinaryFormatter();
            try {
                bformatter.Serialize(stream, instance);
            }
            finally {
                if ((leaveToOpen == false)) {
                    stream.Close();
                    stream.Dispose();
                }
            }
        }

		/// <summary>
		/// Serializes into a growable MemoryStream and returns a copy of everything written to it.
		/// A caller can pass the result to LoadObjectBinnary(byte[]) to restore the object.
		/// </summary>
		public static byte[] SaveObjectBinnary(object O)
		{
			MemoryStream fromS = new MemoryStream();
			BinaryFormatter bformatter = new BinaryFormatter();
			try
			{
				bformatter.Serialize(fromS, O);
				return fromS.ToArray();
			}
			finally
			{
				fromS.Close();
				fromS.Dispose();
			}
		}
        
        public static void SaveObjectBinnary(string FileName, object O) {
            FileStream fromS = new FileStream(FileName, System.IO.FileMode.Create);
            BinaryFormatter bformatter = new BinaryFormatter();
            try {
                bformatter.Serialize(fromS, O);
            }
            finally {
                fromS.Close();
                fromS.Dispose();
            }
        }
        
        /// <summary>
        /// The cast happens after deserialization, so a file holding another type throws
        /// InvalidCastException here, not during reading.
        /// </summary>
        public static T LoadObjectSOAP<T>(string FileName) {
            return ((T)(LoadObjectSOAP(FileName)));
        }
        
        public static object LoadObjectSOAP(string FileName) {
            FileStream toS = new FileStream(FileName, System.IO.FileMode.Open);
            SoapFormatter soap = new SoapFormatter();
            try {
                return soap.Deserialize(toS);
            }
            finally {
                toS.Close();
                toS.Dispose();
            }
        }
        
        public static T LoadObjectBinnary<T>(byte[] bytes) {
            return ((T)(LoadObjectBinnary(bytes)));
        }
        
        public static T LoadObjectBinnary<T>(Stream stream, bool leaveToOpen) {
            return ((T)(LoadObjectBinnary(stream, leaveToOpen)));
        }
        
        /// <summary>
        /// Wraps the bytes in a MemoryStream and passes leaveToOpen as false, so the temporary
        /// stream is closed once reading ends.
        /// </summary>
        public static object LoadObjectBinnary(byte[] bytes) {
            return LoadObjectBinnary(new MemoryStream(bytes), false);
        }
        
        /// <summary>
        /// Reads one object starting at the stream's current position. Checking CanRead first makes
        /// a write-only stream fail with a PRISATROArgumentException instead of failing inside the
        /// formatter.
        /// </summary>
        public static object LoadObjectBinnary(Stream stream, bool leaveToOpen) {
            if ((stream == null)) {
                throw new PRISATROArgNullException(STR_Stream);
            }
            if ((stream.CanRead == false)) {
                throw new PRISATROArgumentException("Not stream.CanRead");
            }
            BinaryFormatter bformatter = new BinaryFormatter();
            try {
                return bformatter.Deserialize(stream);
            }
            finally {
                if ((leaveToOpen == false)) {
                    stream.Close();
                    stream.Dispose();
                }
            }
        }
        
        public static T LoadObjectBinnary<T>(string FileName) {
            return ((T)(LoadObjectBinnary(FileName)));
        }
        
        public static object LoadObjectBinnary(string FileName) {
            // FileMode.Open throws when the file does not exist and never creates one.
            FileStream toS = new FileStream(FileName, System.IO.FileMode.Open);
            BinaryFormatter bformatter = new BinaryFormatter();
            try {
                return bformatter.Deserialize(toS);
            }
            finally {
                toS.Close();
                toS.Dispose();
            }
        }
        
        public static T LoadObjectXML<T>(string FileName) {
            return ((T)(LoadObjectXML(FileName, typeof(T))));
        }
        
        /// <summary>
        /// Reads from the stream's current position and does not close it, so the caller keeps
        /// ownership. A new serializer is built on every call.
        /// </summary>
        public static object LoadObjectXMLFromStream(Stream stream, Type type) {
            if ((type == null)) {
                throw new PRISATROArgNullException(STR_Type);
            }
            if ((stream == null)) {
                throw new PRISATROArgNullException(STR_FileStream);
            }
            XmlSerializer xml = new XmlSerializer(type);
            return xml.Deserialize(stream);
        }
        
        /// <summary>
        /// If the GetFileStream reports an error, that error becomes the inner exception and its
        /// message is added to the text of the one thrown. The wrapped stream is left open.
        /// </summary>
        public static object LoadObjectXMLFromStream(GetFileStream fileStream, Type type) {
            if ((type == null)) {
                throw new PRISATROArgNullException(STR_Type);
            }
            if ((fileStream == null)) {
                throw new PRISATROArgNullException(STR_FileStream);
            }
            if (fileStream.IsError) {
                throw new PRISATROArgumentException("fileStream is error : " + fileStream.Error.Message, fileStream.Error);
            }
            XmlSerializer xml = new XmlSerializer(type);
            return xml.Deserialize(fileStream.FileStream);
        }
        
        public static T LoadStrObjectXML<T>(string strXML) {
            return ((T)(LoadStrObjectXML(strXML, typeof(T))));
        }
        
        /// <summary>
        /// Removes the declaration before parsing, so the reader never sees the encoding named in
        /// the string.
        /// </summary>
        private static StringReader GetReaderXML(string xml) {
            return new StringReader(_SupEncodingXML.Replace(xml, string.Empty));
        }
        
        public static object LoadObjectXML(string FileName, Type _Type) {
            XmlSerializer xml = new XmlSerializer(_Type);
            // The file is opened read-only and closed in finally, whether deserialization succeeds
            // or fails.
            FileStream r = new FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
            try {
                return xml.Deserialize(r);
            }
            finally {
                r.Close();
                r.Dispose();
            }
        }
        
        /// <summary>
        /// Tries the serializers in the order the types were given and deserializes with the first
        /// whose CanDeserialize accepts the reader's current root element. For example, with types
        /// (A, B) and a document whose root only B's serializer accepts, B is used. When no
        /// serializer matches, or types is empty, it returns null and sets outCanDeserialize to
        /// false, which lets a caller tell "no match" apart from a deserialized value.
        /// </summary>
        private static object InnerLoadXml(XmlTextReader readerXml, out bool outCanDeserialize, params Type[] types) {
            XmlSerializer[] xmls = FromTypes(types);
            outCanDeserialize = false;
            foreach (XmlSerializer xml in xmls) {
                if (xml.CanDeserialize(readerXml)) {
                    outCanDeserialize = true;
                    return xml.Deserialize(readerXml);
                }
            }
            return null;
        }
        
        public static object LoadObjectXML(Stream xmlStream, params Type[] types) {
            bool outCanDeserialize;
            return LoadObjectXML(xmlStream, out outCanDeserialize, types);
        }
        
        public static object LoadObjectXML(Stream xmlStream, out bool outCanDeserialize, params Type[] types) {
            XmlTextReader readerXml = new XmlTextReader(xmlStream);
            // With no resolver, external DTDs and entities the document refers to are not fetched.
            readerXml.XmlResolver = null;
            try {
                return InnerLoadXml(readerXml, out outCanDeserialize, types);
            }
            finally {
                readerXml.Close();
                ClassUtils.FreeObject(readerXml);
            }
        }
        
        public static object LoadStrObjectXML(string xml, params Type[] types) {
            bool outCanDeserialize;
            return LoadStrObjectXML(xml, out outCanDeserialize, types);
        }
        
        /// <summary>
        /// Same flow as the stream overload, except that the declaration is stripped first. Both
        /// the string reader and the XML reader are closed in finally.
        /// </summary>
        public static object LoadStrObjectXML(string xml, out bool outCanDeserialize, params Type[] types) {
            StringReader reader = GetReaderXML(xml);
            XmlTextReader readerXml = new XmlTextReader(reader);
            readerXml.XmlResolver = null;
            try {
                return InnerLoadXml(readerXml, out outCanDeserialize, types);
            }
            finally {
                reader.Close();
                reader.Dispose();
                readerXml.Close();
                ClassUtils.FreeObject(readerXml);
            }
        }
        
        /// <summary>
        /// Uses a freshly built serializer, not the cache, and strips the declaration through
        /// GetReaderXML before deserializing.
        /// </summary>
        public static object LoadStrObjectXML(string strXML, Type type) {
            XmlSerializer xml = new XmlSerializer(type);
            StringReader reader = GetReaderXML(strXML);
            try {
                return xml.Deserialize(reader);
            }
            finally {
                reader.Close();
                reader.Dispose();
            }
        }
        
        private static T LoadXMLToStr<T>(string strXML) {
            return ((T)(LoadStrObjectXML(strXML, typeof(T))));
        }
        
        /// <summary>
        /// Passes leaveToOpen as true, so the stream stays open and the GetFileStream keeps
        /// ownership of it.
        /// </summary>
        public static void SaveXMLToStream(Type type, object instance, GetFileStream fileStream) {
            if ((fileStream == null)) {
                throw new PRISATROArgNullException(STR_FileStream);
            }
            if (fileStream.IsError) {
                throw new PRISATROArgumentException("fileStream is error : " + fileStream.Error.Message, fileStream.Error);
            }
            SaveXMLToStream(type, instance, fileStream.FileStream, true);
        }
        
        /// <summary>
        /// Checks instance before type. The stream is closed afterwards only when leaveToOpen is
        /// false, and this also happens on failure.
        /// </summary>
        public static void SaveXMLToStream(Type type, object instance, Stream stream, bool leaveToOpen) {
            if ((instance == null)) {
                throw new PRISATROArgNullException(STR_Instance);
            }
            if ((type == null)) {
                throw new PRISATROArgNullException(STR_Type);
            }
            XmlSerializer xml = new XmlSerializer(type);
            try {
                xml.Serialize(stream, instance);
            }
            finally {
                if ((leaveToOpen == false)) {
                    stream.Close();
                    stream.Dispose();
                }
            }
        }
        
        /// <summary>
        /// A StringWriter makes the serializer declare UTF-16, so the declared encoding is replaced
        /// with the UTF-8 web name. For example, `&lt;?xml version="1.0" encoding="utf-16"?&gt;`
        /// becomes `&lt;?xml version="1.0" encoding="utf-8"?&gt;`, while the content itself stays
        /// the same.
        /// </summary>
        public static string SaveXMLToStr(Type type, object instance) {
            StringWriter srw = new StringWriter();
            XmlSerializer xml = new XmlSerializer(type);
            try {
                xml.Serialize(srw, instance);
                string returnValue = srw.ToString();
                return _EncodingXML.Replace(returnValue, STRUtils.Format(cst_EncodingXmlFormat, System.Text.Encoding.UTF8.WebName));
            }
            finally {
                srw.Close();
                srw.Dispose();
            }
        }
        
        /// <summary>
        /// Uses the runtime type, so a derived object held in a base-typed variable is written as
        /// the derived type. The generic overload below uses the static type T instead.
        /// </summary>
        public static string SaveXMLToStr(object instance) {
            return SaveXMLToStr(instance.GetType(), instance);
        }
        
        public static string SaveXMLToStr<T>(T instance) {
            return SaveXMLToStr(typeof(T), instance);
        }
        
        /// <summary>
        /// Sets Namespace to empty so the root element is created with no namespace.
        /// </summary>
        public static XmlRootAttribute CreateXmlRootAttribute(string nameElement) {
            XmlRootAttribute returnValue = new XmlRootAttribute(nameElement);
            returnValue.Namespace = string.Empty;
            return returnValue;
        }
        
        public static string GetNameXmlRootAttribute(Type typeOfData) {
            XmlRootAttribute att = GetXmlRootAttribute(typeOfData);
            try {
                return att.ElementName;
            }
            finally {
                att = null;
            }
        }
        
        /// <summary>
        /// Uses the first XmlRootAttribute found on the type or its base types. When there is none,
        /// it builds a new one named after the type's short Name, so a class Order without the
        /// attribute gives an element name of "Order".
        /// </summary>
        public static XmlRootAttribute GetXmlRootAttribute(Type typeOfData) {
            XmlRootAttribute[] xmlRootAtts = StandardAttributeUtils.GetCustomAttributes<XmlRootAttribute, Type>(typeOfData, true);
            XmlRootAttribute returnValue = null;
            if (CollectionUtils.IsElementArray(xmlRootAtts)) {
                returnValue = xmlRootAtts[0];
            }
            else {
                returnValue = CreateXmlRootAttribute(typeOfData.Name);
            }
            return returnValue;
        }
        
        /// <summary>
        /// Removes every nil element that CST_SupNilElement matches, together with its line break,
        /// so the remaining lines close up.
        /// </summary>
        public static string SupNullElement(string xml) {
            return _SupNilElement.Replace(xml, string.Empty);
        }
    }
}
