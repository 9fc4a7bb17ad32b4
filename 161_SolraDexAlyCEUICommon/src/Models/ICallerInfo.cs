/*
 * Read-only description of a caller: its program id, its correlation id and its string arguments.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Models
{
    public interface ICallerInfo
    {
        string ProgramId { get; }

        string CorrelationId { get; }

        IDictionary<string, string> Args { get; }
    }
}
