/*
 * Root of the Ox exception hierarchy, derived from PRISATROException; its constructors pass
 * message, inner exception or serialized state straight through, so all behaviour comes from that
 * base.
 */
using System;
using System.Runtime.Serialization;
using Ox.Framework.Sys;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxException : PRISATROException
    {
        public OxException()
        {

        }
        public OxException(string message)
            : base(message)
        {

        }

        public OxException(string message, Exception inner)
            : base(message, inner)
        {

        }

        protected OxException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {

        }
    }
}
