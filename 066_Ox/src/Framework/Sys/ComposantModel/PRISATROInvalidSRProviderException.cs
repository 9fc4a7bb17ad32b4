/*
 * Defines a serializable exception type derived from PRISATROAttributeException, whose four
 * constructors pass their arguments straight to the base class.
 */
using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys.ComposantModel
{
    [Serializable]
    public class PRISATROInvalidSRProviderException : PRISATROAttributeException
    {
        public PRISATROInvalidSRProviderException() : base() { }

        public PRISATROInvalidSRProviderException(string message) : base(message) { }

        public PRISATROInvalidSRProviderException(string message, Exception inner) : base(message, inner) { }

        /// <summary>
        /// Deserialization calls this constructor to rebuild the exception from its serialized
        /// state.
        /// </summary>
        protected PRISATROInvalidSRProviderException(
        SerializationInfo info,
        StreamingContext context) : base(info, context) { }
    }
}
