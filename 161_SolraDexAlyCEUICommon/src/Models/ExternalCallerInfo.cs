using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// Who started a form: the calling program's id, the arguments it passed (the optional args
    /// of the start request) and the correlation id of the request.
    /// </summary>
    public class ExternalCallerInfo : ICallerInfo
    {
        public ExternalCallerInfo(string programId, IDictionary<string, string> args)
        {
            if (string.IsNullOrEmpty(programId))
                throw new ArgumentNullException("programId");

            ProgramId = programId;
            Args = args ?? new Dictionary<string, string>();
        }

        public string ProgramId { get; private set; }

        public string CorrelationId { get; set; }

        public IDictionary<string, string> Args { get; private set; }

        public override string ToString()
        {
            return string.Format("{0}: {1}, {2}: {3}", "ProgramId", ProgramId, "CorrelationId", CorrelationId);
        }
    }
}
