/*
 * Declares a serializable exception type derived from PRISATROException. Each constructor passes
 * its arguments unchanged to the matching base constructor, and the class adds no fields of its
 * own.
 */
namespace Ox.Framework.Sys
{
    using System;


	[System.Serializable()]
    public class LockInstanceException : PRISATROException
    {
        public LockInstanceException()
            : base()
        {
        }
        public LockInstanceException(string message)
            : base(message)
        {

        }
        public LockInstanceException(string message, System.Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// Serialization constructor used when a serialized instance is read back; the base
        /// constructor restores the message and inner exception.
        /// </summary>
        protected LockInstanceException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
