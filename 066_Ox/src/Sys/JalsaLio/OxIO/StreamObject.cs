/*
 * Base class for content backed either by a remote URL or by a stream or byte array, together with
 * its media type and text encoding. Every constructor and ReadXml follow one sequence:
 * BeginInitInstance, set up the manager stream and descriptive fields, CheckInstance to pick the
 * send mode, EndInitInstance, then OnValidate. OnValidate asks the subclass's RWStreamObject to
 * check the content. Failures are stored in resultValidation rather than thrown, and IsValid is
 * derived from it. StreamObjectHelpers holds a configured stream factory and a Base64
 * transformation shared process-wide.
 */
using System;
using System.Diagnostics;
using System.Text;
using System.IO;
using System.Xml;
using System.Runtime.Serialization;
using System.Xml.Schema;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Xml;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Ressources;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.Sys.JalsaLio.OxIO
{
    #region StreamObject

    [SoapType(IncludeInSchema=false), XmlType(IncludeInSchema=false)]
    [DebuggerDisplay("Infos : MediaType = {MediaType}; WebNameEncoding = {WebNameEncoding}; CompressMethod = {CompressMethod}; IsCompressed = {IsCompressed};")]
    public abstract class StreamObject : OxObject, IStreamObject, IDisposable, IXmlSerializable
    {
        #region Xsd

        /// <summary>
        /// Parses the schema text into an XmlSchema and adds it to the given set, with a URL
        /// resolver so external references in it can be resolved. It returns name qualified by a
        /// fixed namespace; name is not checked against the parsed schema.
        /// </summary>
        protected internal static XmlQualifiedName StreamObjectSchema(string name, string schema, XmlSchemaSet xs)
        {
            XmlSerializer schemaSerializer = new XmlSerializer(typeof(XmlSchema));
            using (StringReader sr = new StringReader(schema))
            using (XmlTextReader xr = new XmlTextReader(sr))
            {
                XmlSchema xsd = (XmlSchema)schemaSerializer.Deserialize(xr, null);
                xs.XmlResolver = new XmlUrlResolver();
                xs.Add(xsd);

                return new XmlQualifiedName(name, "https://webservices.example/");
            }
        }
 
        #endregion

        private const string cst_MediaType = "MediaType";
        private const string cst_WebNameEncoding = "WebNameEncoding";
        private const string cst_StrBytes = "StrBytes";

        /// <summary>
        /// Normalises header-like values: ' Text/XML ' becomes 'text/xml'. Null or empty input is
        /// returned unchanged, and ToLower uses the current culture.
        /// </summary>
        private static string GetStrValue(string value)
        {
            if (!STRUtils.IsNullOrEmpty(value))
            {
                return value.ToLower().Trim();
            }
            return value;
        }

        #region XmlIgnoreMediatypeName

        /// <summary>
        /// Subclasses return true to keep the MediaType element out of WriteXml; ReadXml still
        /// accepts that element.
        /// </summary>
        protected internal virtual bool XmlIgnoreMediatypeName
        {
            [DebuggerStepThrough]
            get
            {
                return false;
            }
        }
        #endregion

        #region IsEmpty

        /// <summary>
        /// Only ReadXml sets this to true, for an empty XML element, and that path skips all
        /// initialisation; constructors leave it false.
        /// </summary>
        [NonSerialized]
        private bool isEmpty;

        public bool IsEmpty
        {
            [DebuggerStepThrough]
            get
            {
                return this.isEmpty;
            }
        }
        #endregion

        [NonSerialized]
        private System.Runtime.Serialization.SerializationInfo _MInfo;

        #region SendMode

        /// <summary>
        /// Stays NotDefined until CheckInstance chooses Stream, when a manager stream exists, or
        /// Url.
        /// </summary>
        [NonSerialized]
        private SendModeStream sendMode = SendModeStream.NotDefined;
        public SendModeStream SendMode
        {
            [DebuggerStepThrough]
            get
            {
                return this.sendMode;
            }
        }
        #endregion

        #region ResultValidation

        [NonSerialized]
        private IResult resultValidation;
        public IResult ResultValidation
        {
            [DebuggerStepThrough]
            get
            {
                return this.resultValidation;
            }
        }

        /// <summary>
        /// A null result counts as valid, which covers objects whose reader-writer declined to
        /// validate.
        /// </summary>
        public bool IsValid
        {
            [DebuggerStepThrough]
            get
            {
                if (resultValidation == null)
                {
                    return true;
                }
                return !resultValidation.IsError;
            }
        }
        #endregion

        #region Url

        /// <summary>
        /// Set only by the URL constructor and not written by WriteXml.
        /// </summary>
        private string url;
        public string Url
        {
            [DebuggerStepThrough]
            get
            {
                return url;
            }
        }

        #endregion

        #region MediaType

        /// <summary>
        /// Holds the HTTP Content-Type as received in URL mode; otherwise it is normalised by
        /// GetStrValue.
        /// </summary>
        private string _MediaType;

        public virtual string MediaType
        {
            [DebuggerStepThrough]
            get
            {
                return _MediaType;
            }
        }

        #endregion

        #region WebNameEncoding

        /// <summary>
        /// After construction this is the encoding's WebName; after ReadXml it is the normalised
        /// text of the WebNameEncoding element, and it stays null when that element is absent.
        /// </summary>
        private string webNameEncoding;
        public string WebNameEncoding
        {
            [DebuggerStepThrough]
            get
            {
                return webNameEncoding;
            }
        }

        #endregion

        #region Encoding

        [NonSerialized]
        private Encoding encoding;

        public Encoding Encoding
        {
            [DebuggerStepThrough]
            get
            {
                return encoding;
            }
        }
        #endregion

        #region ManagerStream

        [NonSerialized]
        private IManagerStream managerStream;
        public IManagerStream ManagerStream
        {
            [DebuggerStepThrough]
            get
            {
                return managerStream;
            }
        }
        #endregion

        /// <summary>
        /// Converts between the text form used for StrBytes and raw bytes. EncodeToByte and
        /// DecodeFromStringToByte must round trip for XML serialisation to restore the content. The
        /// property is read during base construction, before any subclass constructor body has run.
        /// </summary>
        public abstract ISymmetricTransformation SymmetricTransformation
        {
            get;
        }

        /// <summary>
        /// Supplies content validation (CanValidate/Validate) and the save and definition
        /// operations below; OnValidate calls it from the base constructors as well.
        /// </summary>
        public abstract IRWStreamObject RWStreamObject
        {
            get;
        }

        public abstract ICompressDecompressStreamObject CompressDecompressStreamObject
        {
            get;
        }

        /// <summary>
        /// Decides the send mode and checks parameters, recording failures in resultValidation
        /// instead of throwing; a missing encoding is the only case that throws. A stream together
        /// with a URL is an error, and so is neither; in URL mode an HTTP request is made to read
        /// the media type.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        private void CheckInstance()
        {
            if (encoding == null)
            {
                throw new OxArgumentNullException(SR.StreamObject_EncodingIsNull);
            }

            // 1er test Validation des paramètres ...
            if (ManagerStream != null)
            {
                // Stream mode requires that no URL was given.
                if (!STRUtils.IsNullOrEmpty(url))
                {
                    resultValidation = new ResultService(OxStatus.Http500_InternalServerError, SR.StreamObject_UrlUndefined, new OxArgumentException("Url,Stream"));
                    return;
                }
                sendMode = SendModeStream.Stream;
            }
            else
            {
                if (STRUtils.IsNullOrEmpty(url))
                {
                    resultValidation = new ResultService(OxStatus.Http500_InternalServerError, SR.StreamObject_UrlUndefined, new OxArgumentNullException("Url,Stream"));
                    return;
                }
                // On n'est pas en affect y'a forcement un url 
                sendMode = SendModeStream.Url;
            }

            // 2eme test  !!
            if (this.sendMode == SendModeStream.Url) 
            {
                // The using block disposes the response wrapper; the finally block closes the
                // underlying HTTP response only when one was obtained.
                using (IDataResult<System.Net.HttpWebResponse> resp = Helpers.HttpHelper.GetResponse(url))
                {
                    try
                    {
                        if (resp.IsError)
                        {
                            resultValidation = new ResultService(resp);
                        }
                        else
                        {
                            // Content-Type is stored as sent, for example 'text/html;
                            // charset=utf-8', without GetStrValue normalisation.
                            _MediaType = resp.Data.ContentType;
                        }
                    }
                    finally
                    {
                        if (!resp.IsError)
                        {
                            //Fermer le flux
                            resp.Data.Close();
                        }
                    }
                }
            }

            // Ends here on an empty media type: an empty argument in stream mode, a document
            // without MediaType, or a response with no Content-Type.
            if (this.IsValid && STRUtils.IsNullOrEmpty(this.MediaType))
            {
                resultValidation = new ResultService(OxStatus.Http500_InternalServerError, SR.StreamObject_MediaTypeUndefined, new StreamObjectMediaTypeException(SR.StreamObject_MediaTypeUndefined));
                return;
            }

            // Sub code 1002 marks any invalid result, whether from the checks above or from the
            // HTTP call.
            if (!IsValid)
            {
                ((ISetResult)resultValidation).StatusSubCode = 1002;
            }
        }

        #region InnerInitInstance

        /// <summary>
        /// Decodes the text with the subclass's SymmetricTransformation and continues on the
        /// byte-array path.
        /// </summary>
        private void InnerInitInstance(string strFlux, string mediaType, Encoding encoding, bool isCompressed, string compressMethode)
        {
            InnerInitInstance(SymmetricTransformation.DecodeFromStringToByte(strFlux), mediaType, encoding, isCompressed, compressMethode);
        }

        /// <summary>
        /// Shared tail of both inner paths; the manager stream must already be set, because
        /// CheckInstance reads it to choose the send mode.
        /// </summary>
        private void InnerInitDescriptionInstance(string mediaType, Encoding encoding, bool isCompressed, string compressMethode)
        {
            this._MediaType = GetStrValue(mediaType);

            if (encoding == null)
            {
                // A null encoding falls back to UTF-8, so CheckInstance's null check cannot fire
                // on this path.
                this.encoding = GetDefaultEncoding();
            }
            else
            {
                this.encoding = encoding;
            }

            webNameEncoding = this.encoding.WebName;

            CheckInstance();
        }

        private void InnerInitInstance(Stream stream, string mediaType, Encoding encoding, bool isCompressed, string compressMethode, bool leaveToOpen)
        {
            managerStream = NewStream(stream, leaveToOpen);

            InnerInitDescriptionInstance(mediaType, encoding, isCompressed, compressMethode);
        }

        private void InnerInitInstance(byte[] bytesFlux, string mediaType, Encoding encoding, bool isCompressed, string compressMethode)
        {
            managerStream = NewStream(bytesFlux);

            InnerInitDescriptionInstance(mediaType, encoding, isCompressed, compressMethode);
        }
        #endregion

        #region InitInstance

        /// <summary>
        /// The Begin and End hooks bracket all field setup and CheckInstance; OnValidate runs after
        /// EndInitInstance, so any subclass state set there is visible to it.
        /// </summary>
        private void InitInstance(Stream stream, string mediaType, Encoding encoding, bool isCompressed, string compressMethode, bool leaveToOpen)
        {
            BeginInitInstance();

            InnerInitInstance(stream, mediaType, encoding, isCompressed, compressMethode, leaveToOpen);
            
            EndInitInstance();

            OnValidate();
        }

        private void InitInstance(byte[] bytesFlux, string mediaType, Encoding encoding, bool isCompressed, string compressMethode)
        {
            BeginInitInstance();

            InnerInitInstance(bytesFlux, mediaType, encoding, isCompressed, compressMethode);

            EndInitInstance();

            OnValidate();
        }

        private void InitInstance(string strFlux, string mediaType, string webNameEncoding, bool isCompressed, string compressMethode)
        {
            BeginInitInstance();

            // An empty encoding name maps to UTF-8; an unknown one throws
            // StreamObjectWebNameEncodingException before any setup.
            InnerInitInstance(strFlux, mediaType, this.MapToWebNameEncoding(webNameEncoding), isCompressed, compressMethode);

            EndInitInstance();

            OnValidate();
        }
        #endregion

        #region OnValidate
        /// <summary>
        /// Runs only when CheckInstance left the object valid. URL mode passes a null flux and
        /// stream mode passes the managed stream. The reader-writer's result replaces
        /// resultValidation only when CanValidate agrees, and OnAfterValidate then sees it.
        /// </summary>
        private void OnValidate()
        {
            if (IsValid)
            {
                if (this.managerStream == null)
                {
                    if (RWStreamObject.CanValidate(null, this))
                    {
                        resultValidation = RWStreamObject.Validate(null, this);
                        OnAfterValidate(resultValidation);
                    }
                }
                else
                {
                    if (RWStreamObject.CanValidate(this.managerStream.Flux, this))
                    {
                        resultValidation = RWStreamObject.Validate(this.managerStream.Flux, this);
                        OnAfterValidate(resultValidation);
                    }
                }
            }

            // Repeats the 1002 sub code so that results produced by Validate carry it too.
            if (!IsValid)
            {
                ((ISetResult)resultValidation).StatusSubCode = 1002;
            }
        }
        #endregion

        /// <summary>
        /// Called only when Validate actually ran, with that call's result.
        /// </summary>
        protected virtual void OnAfterValidate(IResult result)
        {
        }

        /// <summary>
        /// Sealed so the manager stream is always released here. It is freed only on explicit
        /// disposal, and the base disposal runs even if freeing it fails.
        /// </summary>
        protected sealed override void Dispose(bool disposing)
        {
            try
            {
                if (disposing)
                {
                    ClassUtils.FreeObject(managerStream);
                    managerStream = null;
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        #region Protected

        /// <summary>
        /// Leaves every field unset for ReadXml to fill; ReadXml supplies the encoding, mode and
        /// validation itself.
        /// </summary>
        protected StreamObject() 
        {
            isEmpty = false;
        }

        /// <summary>
        /// Uses UTF-8 and an empty media type, so the media type can only come from the HTTP
        /// response that CheckInstance fetches during construction.
        /// </summary>
        protected StreamObject(string url)
        {
            BeginInitInstance();

            this.url = url;

            encoding = Encoding.UTF8;
            managerStream = null;
            _MediaType = String.Empty;

            CheckInstance();

            EndInitInstance();

            OnValidate();

            isEmpty = false;
        }

        /// <summary>
        /// A null encoding becomes UTF-8 during initialisation; leaveToOpen is passed on to the
        /// manager stream.
        /// </summary>
        protected StreamObject(Stream stream, string mediaType, bool leaveToOpen)
            : this(stream, mediaType, null, false, null, leaveToOpen)
        {
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="stream">flux </param>
        /// <param name="mediaType">Type de l'objet "application/xhtml+xml"</param>
        /// <param name="isCompressed">Ce flux est il compresser ?</param>
        /// <param name="compressMethode">Si compresser, méthode de compression ?</param>
        protected StreamObject(Stream stream, string mediaType, bool isCompressed, string compressMethode, bool leaveToOpen)
            : this(stream, mediaType, null , isCompressed, compressMethode, leaveToOpen)
        {
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="stream">flux </param>
        /// <param name="mediaType">Type de l'objet "application/xhtml+xml"</param>
        /// <param name="encoding">Encoding</param>
        /// <param name="isCompressed">Ce flux est il compresser ?</param>
        /// <param name="compressMethode">Si compresser, méthode de compression ?</param>
        protected StreamObject(Stream stream, string mediaType, Encoding encoding, bool isCompressed, string compressMethode, bool leaveToOpen)
        {
            InitInstance(stream, mediaType, encoding, isCompressed, compressMethode, leaveToOpen);
            isEmpty = false;
        }

        /// <summary>
        /// Builds content without compression and, through the null encoding, with UTF-8.
        /// </summary>
        protected StreamObject(byte[] bytes, string mediaType)
            : this(bytes, mediaType, null, false, String.Empty)
        {
        }

        protected StreamObject(byte[] bytes, string mediaType, bool isCompressed, string compressMethode)
            : this(bytes, mediaType, null, isCompressed, compressMethode)
        {
        }

        protected StreamObject(byte[] bytes, string mediaType, Encoding encoding, bool isCompressed, string compressMethode)
        {
            InitInstance(bytes, mediaType, encoding, isCompressed, compressMethode);
            isEmpty = false;
        }

        protected StreamObject(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
         {
                _MInfo = info;
                isEmpty = false;
        }
        #endregion

        /// <summary>
        /// Overridable so subclasses can supply another IManagerStream; it is called once per
        /// construction and again whenever StrBytes is assigned.
        /// </summary>
        protected virtual IManagerStream NewStream(Stream flux, bool leaveToOpen)
        {
            return new ManagerStream(flux, leaveToOpen);
        }

        protected virtual IManagerStream NewStream(byte[] bytesFlux)
        {
            return new ManagerStream(bytesFlux);
        }

        protected abstract StreamObject NewStreamObject();

        protected Encoding GetDefaultEncoding()
        {
            return Encoding.UTF8;
        }

        /// <summary>
        /// Example: 'iso-8859-1' yields the Latin-1 encoding, while null or empty yields UTF-8. A
        /// name Encoding.GetEncoding rejects is rethrown as StreamObjectWebNameEncodingException
        /// with the original as inner exception.
        /// </summary>
        protected virtual Encoding MapToWebNameEncoding(string webNameEncoding)
        {
            Encoding enc;

            if (!STRUtils.IsNullOrEmpty(webNameEncoding))
            {
                try
                {
                    enc = Encoding.GetEncoding(webNameEncoding);
                }
                catch (Exception ex)
                {
                    throw new StreamObjectWebNameEncodingException(STRUtils.Format(SR.StreamObjectWebNameEncoding_UnknowWebNameEncoding, webNameEncoding), ex);
                }
            }
            else
            {
                enc = GetDefaultEncoding();
            }

            return enc;
        }

        /// <summary>
        /// Hooks that bracket construction and ReadXml; EndInitInstance runs after CheckInstance
        /// and before OnValidate.
        /// </summary>
        protected virtual void BeginInitInstance()
        {
        }

        protected virtual void EndInitInstance()
        {
        }

        protected virtual void OnSerializing(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
        }

        protected virtual void OnDeserializing(object sender, System.Runtime.Serialization.SerializationInfo info)
        {
        }

        protected virtual void OnReadXml(XmlReader reader)
        {
        }

        protected virtual void OnWriteXml(XmlWriter writer)
        {
        }

        /// <summary>
        /// Null is the value IXmlSerializable.GetSchema is expected to return.
        /// </summary>
        protected virtual XmlSchema GetSchema()
        {
            return null;
        }

        XmlSchema IXmlSerializable.GetSchema()
        {
            return GetSchema();
        }

        /// <summary>
        /// Text form of the whole content. It is null when there is no stream, its flux is null or
        /// its length is not positive; otherwise it is the bytes read from the flux, encoded by
        /// SymmetricTransformation.
        /// </summary>
        public string StrBytes
        {
            get
            {
                if (managerStream == null || managerStream.FluxIsNull || managerStream.Length <= 0)
                {
                    return null;
                }
                else
                { 
                    byte[] retour = OxIOHelper.ReadStreamToBytes(managerStream.Flux, true);
                    return SymmetricTransformation.EncodeToByte(retour);
                }

            } 
            // Private and used by ReadXml: disposes any existing manager stream before wrapping
            // the decoded bytes, so the object owns the new stream.
            private set
            {
                if (managerStream != null)
                {
                    managerStream.Dispose();
                }
                managerStream = NewStream(SymmetricTransformation.DecodeFromStringToByte(value));
            }
        }

        /// <summary>
        /// An empty element marks the object empty and is skipped without initialisation or
        /// validation. Otherwise the subtree is read element by element in any order, then the same
        /// CheckInstance, EndInitInstance and OnValidate sequence as construction runs.
        /// </summary>
        void IXmlSerializable.ReadXml(XmlReader reader)
        {
            if (reader.IsEmptyElement)
            {
                // pas vraiment les infos sur des elements supplémentaires...
                isEmpty = true;
                reader.Skip();
            }
            else 
            {
                BeginInitInstance();

                // The subtree reader's first node is the wrapper element itself, which falls
                // through to OnReadXml like any unrecognised node.
                XmlReader reader2 = reader.ReadSubtree();

                try
                {
                    while (reader2.Read())
                    {
                        switch (reader2.LocalName)
                        {
                            case cst_WebNameEncoding:
                                if (!reader2.IsEmptyElement)
                                {
                                    this.webNameEncoding = GetStrValue(reader2.ReadString());
                                    // An unknown name here throws
                                    // StreamObjectWebNameEncodingException out of ReadXml; the
                                    // finally block still closes the subtree.
                                    encoding = MapToWebNameEncoding(webNameEncoding);
                                }
                                else 
                                {
                                    encoding = GetDefaultEncoding();
                                }
                                break;

                            case cst_MediaType:
                                if (!reader2.IsEmptyElement)
                                {
                                    _MediaType = GetStrValue(reader2.ReadString());
                                }
                                break;

                            case cst_StrBytes:
                                if (!reader2.IsEmptyElement)
                                {
                                    // Goes through the private setter, which gives the object a
                                    // manager stream and therefore stream mode in CheckInstance.
                                    StrBytes = reader2.ReadString();
                                }
                                break;

                            // Any other node goes to the subclass, which reads its own elements.
                            default:
                                OnReadXml(reader2);
                                break;
                        }
                    }                   
                }
                finally
                {
                    // Closing the subtree reader leaves the outer reader on the wrapper's end tag,
                    // and Skip moves past it for the caller.
                    reader2.Close();
                    reader.Skip();
                }

                // A document without WebNameEncoding gets UTF-8, which matches WriteXml omitting
                // that element for the Encoding.UTF8 instance.
                if (encoding == null)
                {
                    encoding = GetDefaultEncoding();
                }

                CheckInstance();
                EndInitInstance();

                OnValidate();
            }
        }

        /// <summary>
        /// Refuses invalid objects with an exception carrying the error details. Writes
        /// WebNameEncoding, MediaType and StrBytes, each only when it has a value, then lets the
        /// subclass write its own elements.
        /// </summary>
        void IXmlSerializable.WriteXml(XmlWriter writer)
        {
            if (!IsValid)
            {
                throw new XmlSerializationStreamObjectException(STRUtils.Format(SR.StreamObject_XmlSerializationImpossible, resultValidation.ErrorDetails));
            }

            // Reference comparison: only the Encoding.UTF8 instance that GetDefaultEncoding
            // returns is omitted, so a default encoding round trips as an absent element.
            if ((encoding != null) && !object.ReferenceEquals(encoding, Encoding.UTF8))
            {
                writer.WriteStartElement(cst_WebNameEncoding);
                writer.WriteString(this.webNameEncoding);
                writer.WriteEndElement();
            }
            if (!XmlIgnoreMediatypeName && !STRUtils.IsNullOrEmpty(_MediaType))
            {
                writer.WriteStartElement(cst_MediaType);
                writer.WriteString(_MediaType);
                writer.WriteEndElement();
            }

            string bytes = this.StrBytes;
            if (bytes != null)
            {
                writer.WriteStartElement(cst_StrBytes);
                writer.WriteString(bytes);
                writer.WriteEndElement();
            }
            OnWriteXml(writer);
        }

        #region RWStreamObject

        /// <summary>
        /// All save and definition calls use managerStream.Flux, so they need an object built from
        /// a stream, bytes or XML content; in URL mode managerStream is null.
        /// </summary>
        public void SaveToStream(Stream outStream, bool leaveOpenOutStream)
        {
            this.RWStreamObject.SaveToStreamToStream(managerStream.Flux, outStream, this, /* validateLocal */ true, leaveOpenOutStream);
        }

        public void SaveToFile(Ox.Framework.Sys.OxIO.IITCDirInfo dirInfo, string filename)
        {
            RWStreamObject.SaveToStreamToFile(managerStream.Flux, dirInfo, filename, this, /* validateLocal */ true);
        }

        public void SaveToFile(string fullNameFile)
        {
            RWStreamObject.SaveToStreamToFile(managerStream.Flux, fullNameFile, this, /* validateLocal */  true);
        }

        public string GetDefinitionStreamObject(FindDefinitionStreamObject find)
        {
            return RWStreamObject.GetDefinitionStreamObject(managerStream.Flux, this, find);
        }

        #endregion
    }

    #endregion

    /// <summary>
    /// Process-wide state built once by the static constructor: the factory for temporary stream
    /// managers and a Base64 transformation with no formatting options.
    /// </summary>
    internal static class StreamObjectHelpers
    {
        static StreamObjectHelpers()
        {
            _FactoryTemporaryStreamObject = Init_FactoryTemporaryStreamObject();
            _TransformationBase64 = new OxTransformationBase64(Framework.Sys.Utils.PRISATROBase64FormattingOptions.None);
        }
       
        private static IFactoryManagerStream _FactoryTemporaryStreamObject;
        private static OxTransformationBase64 _TransformationBase64;

        /// <summary>
        /// Looks up the section under the literal name FileObjectEnvironment, which matches
        /// FileObjectEnvironment.Cst_NameSection. It creates the configured TypeOf with
        /// Activator.CreateInstance, which needs a parameterless constructor and a type
        /// implementing IFactoryManagerStream. Without an active config manager or the section,
        /// InternalFactoryStream is used. An exception here surfaces as TypeInitializationException
        /// on first use of the class.
        /// </summary>
        private static IFactoryManagerStream Init_FactoryTemporaryStreamObject()
        {
            if (ConfigurationUtils.ActifConfigManager != null)
            {
                Ox.Sys.JalsaLio.OxIO.Configuration.IFileObjectEnvironment objectEnv =
                    ConfigurationUtils.ActifConfigManager.GetApplicationSection("FileObjectEnvironment") as Ox.Sys.JalsaLio.OxIO.Configuration.IFileObjectEnvironment;
                if (objectEnv != null)
                {
                    return (IFactoryManagerStream)(Activator.CreateInstance(objectEnv.FactoryManagerStreamInfo.TypeOf));
                }
            }
            return new InternalFactoryStream();
        }

        public static IFactoryManagerStream FactoryTemporaryStreamObject
        {
            get
            {
                return _FactoryTemporaryStreamObject;
            }
        }

        public static OxTransformationBase64 TransformationBase64
        {
            get
            {
                return _TransformationBase64;
            }
        }
    }
}
