using System;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A request for a value that another control holds at run time, named by Identifier. The
    /// control that serves it sets Result, or Cancel when it does not know the identifier.
    /// </summary>
    public class GetRuntimeValueEventArgs : EventArgs
    {
        public GetRuntimeValueEventArgs(string identifier)
        {
            Identifier = identifier;
        }

        public string Identifier { get; private set; }

        public object Result { get; set; }

        public bool Cancel { get; set; }
    }
}
