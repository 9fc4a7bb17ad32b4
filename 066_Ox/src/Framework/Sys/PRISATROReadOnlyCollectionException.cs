/*
 * Declares a serializable exception type derived from PRISATROException. It adds no state, and its
 * constructors forward their arguments unchanged to the base class. Code that catches
 * PRISATROException also catches this type.
 */
namespace Ox.Framework.Sys
{
    using System;

    [SerializableAttribute()]
    public class PRISATROReadOnlyCollectionException : PRISATROException
    {
        public PRISATROReadOnlyCollectionException()
            : base()
        {
        }
        public PRISATROReadOnlyCollectionException(string message)
            : base(message)
        {

        }
        /// <summary>
        /// Keeps the original failure in InnerException, so its stack trace is not lost when it is
        /// wrapped in this type.
        /// </summary>
        public PRISATROReadOnlyCollectionException(string message, System.Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// Used when Deserializing the exception.
        /// </summary>
        protected PRISATROReadOnlyCollectionException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }

    }
}
