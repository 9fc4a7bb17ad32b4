namespace Ox.Framework.Sys
{
    using System;

    /// <summary>
    /// An instance of this class is thrown when an invalid cast between the interface and
    /// a streamobject is tried
    /// </summary>
	[System.Serializable()]
    public class PRISATROInvalidCastException : PRISATROException
    {
        public PRISATROInvalidCastException()
            : base()
        {
        }
        public PRISATROInvalidCastException(string message)
            : base(message)
        {

        }
        public PRISATROInvalidCastException(string message, System.Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// Called by the formatter when deserializing. Without this constructor, deserializing an
        /// instance fails even though the class is marked serializable.
        /// </summary>
        protected PRISATROInvalidCastException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
