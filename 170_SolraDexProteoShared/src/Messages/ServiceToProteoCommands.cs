/*
 * Lists the commands a service sends to Proteo: execution results, session data and its updates,
 * external program data, program start, and the work-area and company-change messages.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ServiceToProteo
    [Serializable]
    public enum ServiceToProteoCommands
    {
        None = 0,
        // Service Commands
        ExecutionCompleted,
        ExecutionFailed,
        SessionData,
        DataFromExternalProgram,
        StartProgram,
        CanEndWorkArea,
        CloseWorkArea,
        CanChangeCompany,
        UpdateSessionData
    }
    #endregion
}
