// Written from the callers in this part (the original file is missing).
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    /// <summary>
    /// A serializable copy of an exception of any type: its type name, message, stack and source,
    /// with the wrapped inner exception when one is given.
    /// </summary>
    [Serializable]
    public class OxWrapException : OxException
    {
        private readonly string typeName;
        private readonly string stack;

        public OxWrapException(Exception error)
            : this(error, null)
        {
        }

        public OxWrapException(Exception error, OxWrapException inner)
            : base(error == null ? null : error.Message, inner)
        {
            if (error == null)
                throw new OxArgumentNullException("error");
            typeName = error.GetType().FullName;
            stack = error.StackTrace;
            Source = error.Source;
            HelpLink = error.HelpLink;
        }

        protected OxWrapException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            typeName = info.GetString("TypeName");
            stack = info.GetString("WrappedStack");
        }

        /// <summary>The full name of the type of the wrapped exception.</summary>
        public string TypeName { get { return typeName; } }

        public override string StackTrace { get { return stack; } }

        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);
            info.AddValue("TypeName", typeName);
            info.AddValue("WrappedStack", stack);
        }
    }
}
