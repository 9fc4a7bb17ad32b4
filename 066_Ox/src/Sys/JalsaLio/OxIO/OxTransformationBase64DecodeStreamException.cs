/*
 * Serializable exception type derived from OxTechnicalException that adds no state of its own;
 * each constructor passes its arguments unchanged to the matching base constructor.
 */
using System;
using System.Runtime.Serialization;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.OxIO
{
    [Serializable]
    public class OxTransformationBase64DecodeStreamException : OxTechnicalException
    {
        public OxTransformationBase64DecodeStreamException() { }
        public OxTransformationBase64DecodeStreamException(string message) : base(message) { }
        public OxTransformationBase64DecodeStreamException(string message, Exception inner) : base(message, inner) { }
        /// <summary>
        /// Deserialization constructor; it hands the stored data to the base class to rebuild the
        /// instance.
        /// </summary>
        protected OxTransformationBase64DecodeStreamException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) 
        { }
    }
}
