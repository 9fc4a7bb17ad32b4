/*
 * Declares a serializable exception derived from LockInstanceException. A catch block for
 * LockInstanceException or PRISATROException also catches it. Every constructor forwards its
 * arguments unchanged to the base class.
 */
namespace Ox.Framework.Sys
{
    using System;

	[System.Serializable()]
    public class SecurityLockInstanceException : LockInstanceException
    {
        public SecurityLockInstanceException()
            : base()
        {
        }
        public SecurityLockInstanceException(string message)
            : base(message)
        {

        }
        public SecurityLockInstanceException(string message, System.Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// Base-class serialization constructor; this type has no extra fields, so it has nothing
        /// else to restore.
        /// </summary>
        protected SecurityLockInstanceException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
