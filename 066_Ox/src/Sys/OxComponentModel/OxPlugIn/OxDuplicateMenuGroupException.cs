using System;
using System.Runtime.Serialization;

using Ox.Sys.ModelException;


namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>
    /// Beim Einlesen der PlugIns ist aufgefallen, dass das gleiche
    /// Tool mehreren Menue eingetrage/referenziert ist. Das Werkzeug
    /// kann mehrfach eingetragen werden, nur nicht in der gleichen Gruppe
    /// als Menueeintrag.
    /// </summary>
    [Serializable]
    public class OxDuplicateMenuGroupException : OxPlugInException
    {
        /// <summary>
        /// Unlike the other loader errors here, this derives from OxPlugInException, so a catch of
        /// OxCommandIdNodeException does not receive it.
        /// </summary>
        public OxDuplicateMenuGroupException()
        {
        }

        public OxDuplicateMenuGroupException(string message)
            : base(message)
        {
        }

        public OxDuplicateMenuGroupException(string message, Exception inner)
            : base(message, inner)
        {
        }

        /// <summary>
        /// Without this constructor a serialized instance cannot be restored.
        /// </summary>
        protected OxDuplicateMenuGroupException(
          SerializationInfo info,
          StreamingContext context)
            : base(info, context) { }
    }
}
