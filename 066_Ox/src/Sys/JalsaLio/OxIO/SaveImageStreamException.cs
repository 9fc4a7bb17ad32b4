/*
 * Serializable exception deriving from ImageStreamObjectException, so a catch for that base type
 * also receives it; it declares no members beyond its constructors.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.JalsaLio.OxIO
{
	[Serializable]
	public class SaveImageStreamException : ImageStreamObjectException
	{
        public SaveImageStreamException() { }
        public SaveImageStreamException(string message) : base(message) { }
        public SaveImageStreamException(string message, Exception inner) : base(message, inner) { }
        /// <summary>
        /// Runs when a serialized instance is deserialized.
        /// </summary>
        protected SaveImageStreamException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
