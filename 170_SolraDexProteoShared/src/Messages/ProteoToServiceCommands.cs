/*
 * Lists the commands Proteo sends to a service: execution control, session data, program start,
 * external program data, and the work-area and company checks.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ProteoToService
    [Serializable]
    public enum ProteoToServiceCommands
    {
        None = 0,
        Execute,
        CancelExecute,
        SessionData,
        StartProgram,
        DataFromExternalProgram,
        CanEndWorkarea,
        CanChangeCompany
    }
    #endregion
}
