/*
 * Exception for a plugin that cannot be loaded because its loader is unknown. Deriving from
 * OxCommandIdNodeException means handlers catching that type also catch this one, and this class
 * is in turn the base of the action-node exception.
 */
using System;
using System.Runtime.Serialization;

using Ox.Sys.ModelException;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>
    /// Das PlugIn kann nicht geladen werden,
    /// weil der Loader nicht bekannt ist
    /// </summary>
    [Serializable]
    public class OxLoaderPlugInNotDefinedException : OxCommandIdNodeException
    {
        public OxLoaderPlugInNotDefinedException()
        {
        }

        public OxLoaderPlugInNotDefinedException(string message)
            : base(message)
        {
        }

        public OxLoaderPlugInNotDefinedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// The SerializationInfo and context pass unchanged up the chain to OxTechnicalException.
        /// </summary>
        protected OxLoaderPlugInNotDefinedException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
