using System;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A request to set a value on another control at run time, named by Identifier. The control
    /// that serves it takes Value, or sets Cancel when it does not know the identifier.
    /// </summary>
    public class SetRuntimeValueEventArgs : EventArgs
    {
        /// <summary>
        /// Used when nobody listens: it names no identifier and is never cancelled.
        /// </summary>
        public static new readonly SetRuntimeValueEventArgs Empty = new SetRuntimeValueEventArgs(null);

        public SetRuntimeValueEventArgs(string identifier)
        {
            Identifier = identifier;
        }

        public string Identifier { get; private set; }

        public object Value { get; set; }

        public bool Cancel { get; set; }
    }
}
