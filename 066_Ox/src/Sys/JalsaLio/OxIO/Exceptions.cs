using System;
using System.Runtime.Serialization;

using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// L&rsquo;exception &eacute;mise lors de la s&eacute;rialisation ou la d&eacute;s&eacute;rialisation XML d&rsquo;un StreamObject. Voir la propri&eacute;t&eacute; InnerException pour obtenir plus d&rsquo;informations.
    /// </summary>
    [Serializable]
    public class XmlSerializationStreamObjectException : OxTechnicalException
    {
        public XmlSerializationStreamObjectException()
        {
        }

        public XmlSerializationStreamObjectException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Pass the cause of the XML failure as inner, since the summary sends readers to
        /// InnerException for details.
        /// </summary>
        public XmlSerializationStreamObjectException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Needed because the class is [Serializable]: deserializing the exception, for example
        /// across an AppDomain boundary, looks for this constructor and fails without it.
        /// </summary>
        protected XmlSerializationStreamObjectException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// L&rsquo;exception &eacute;mise lorsque la m&eacute;thode de compression du StreamObject sur une continuit&eacute; est diff&eacute;rente du d&eacute;but d&rsquo;une continuit&eacute; &agrave; l&rsquo;autre donn&eacute;e.
    /// </summary>
    [Serializable]
    public class StreamObjectCompressMethodMandatoryException : OxTechnicalException
    {
        public StreamObjectCompressMethodMandatoryException()
        {
        }

        public StreamObjectCompressMethodMandatoryException(string message)
            : base(message)
        {
        }

        public StreamObjectCompressMethodMandatoryException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected StreamObjectCompressMethodMandatoryException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }

    } // StreamObjectCompressMethodMandatoryException Class

    /// <summary>
    /// L&rsquo;exception lorsque le type mime du StreamObject est incorrect (Media type).
    /// </summary>
    [Serializable]
    public class StreamObjectMediaTypeException : OxTechnicalException
    {
        public StreamObjectMediaTypeException()
        {
        }

        public StreamObjectMediaTypeException(string message)
            : base(message)
        {
        }

        public StreamObjectMediaTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Keeps the serialization support the other types here have; any field added later also
        /// needs GetObjectData to survive deserialization.
        /// </summary>
        protected StreamObjectMediaTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }


    /// <summary>
    /// L&rsquo;exception lorsque l&rsquo;encodage WebName contient une erreur. Voir la propri&eacute;t&eacute; InnerException pour obtenir plus d&rsquo;informations.
    /// </summary>
    [Serializable]
    public class StreamObjectWebNameEncodingException : OxServiceException
    {
        /// <summary>
        /// Unlike the other stream errors here, its base is OxServiceException, so changing the
        /// base changes which catch blocks see it.
        /// </summary>
        public StreamObjectWebNameEncodingException()
        {
        }

        public StreamObjectWebNameEncodingException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Pass the underlying error as inner, since the summary sends readers to InnerException.
        /// </summary>
        public StreamObjectWebNameEncodingException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected StreamObjectWebNameEncodingException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
} // Ox.Sys.JalsaLio.OxIO
