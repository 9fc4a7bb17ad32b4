/*
 * Exception for an action whose executing plugin cannot be loaded. It sits below
 * OxLoaderPlugInNotDefinedException and OxCommandIdNodeException, so a catch for either ancestor
 * or for OxTechnicalException also handles it.
 */
using System;
using System.Runtime.Serialization;

using Ox.Sys.ModelException;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>
    /// Das Plugin fuer die Ausfuehrung der Aktion
    /// kann nicht geladen werden
    /// </summary>
    [Serializable]
    public class OxPlugInActionNodeNotDefinedException : OxLoaderPlugInNotDefinedException
    {
        public OxPlugInActionNodeNotDefinedException()
        {
        }

        public OxPlugInActionNodeNotDefinedException(string message)
            : base(message)
        {
        }

        public OxPlugInActionNodeNotDefinedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Protected deserialization constructor that passes info and context through both
        /// ancestors unchanged.
        /// </summary>
        protected OxPlugInActionNodeNotDefinedException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
