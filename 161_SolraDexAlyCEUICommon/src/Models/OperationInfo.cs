using System;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// An operation the client has opened (its "opid"): the form keeps it until the server has
    /// handled the action, then an "eop" with the same id closes it on the client.
    /// </summary>
    public class OperationInfo
    {
        public OperationInfo(string operationId)
        {
            if (string.IsNullOrEmpty(operationId))
                throw new ArgumentNullException("operationId");

            OperationId = operationId;
        }

        public string OperationId { get; private set; }

        public override string ToString()
        {
            return OperationId;
        }
    }
}
