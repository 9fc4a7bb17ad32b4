/*
 * Serializable exception derived from OxTechnicalException whose constructors only forward the
 * message, inner exception or serialization data to the matching base constructor.
 */
using System;
using System.Runtime.Serialization;

using Ox.Sys.ModelException;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public class OxCommandIdNodeException : OxTechnicalException
    {
        public OxCommandIdNodeException()
        {
        }

        public OxCommandIdNodeException(string message)
            : base(message)
        {
        }

        public OxCommandIdNodeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Protected so subclasses can chain their own deserialization constructors to it, as the
        /// loader exception does.
        /// </summary>
        protected OxCommandIdNodeException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
