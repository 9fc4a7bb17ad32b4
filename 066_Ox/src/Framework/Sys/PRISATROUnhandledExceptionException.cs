namespace Ox.Framework.Sys
{
    using System;

    /// <summary>
    /// An instance of this class is thrown when an exception occurs which isn't derived from PRISATROException.
    /// </summary>
	[System.Serializable()]
    public class PRISATROUnhandledExceptionException : PRISATROException
    {
        public PRISATROUnhandledExceptionException()
            : base()
        {
        }
        public PRISATROUnhandledExceptionException(string message)
            : base(message)
        {

        }
        public PRISATROUnhandledExceptionException(string message, System.Exception inner)
            : base(message, inner)
        {

        }

        /// <summary>
        /// The formatter rebuilds the exception through this exact signature. Removing it or
        /// changing its parameters makes serialized instances impossible to restore.
        /// </summary>
        protected PRISATROUnhandledExceptionException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
