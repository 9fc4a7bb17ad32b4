/*
 * Lists the Proteo-to-Proteo commands: close a form, start a program, or send data to a program.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ProteoToProteo
    [Serializable]
    public enum ProteoToProteoCommands
    {
        None = 0,
        CloseForm,
        StartProgram,
        SendDataToProgram
    }
    #endregion
}
