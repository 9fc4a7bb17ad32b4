/*
 * Starts a program from StartProgramInfo and reports back through an ExternalCallerInfoResponse
 * callback.
 */
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IStartProgramService
    {
        void StartProgram(StartProgramInfo info, ExternalCallerInfoResponse callback);
    }
}
