using System;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Argument handed to the long-operation extenders at each stage.
    /// </summary>
    public class LongOperationArgs : EventArgs
    {
        public LongOperationArgs(LongOperation operation)
        {
            Operation = operation;
        }

        public LongOperation Operation { get; private set; }
    }
}
