/*
 * Lists the commands Proteo sends to a device: opening forms and boxes, closing forms, UI actions,
 * form events and VBRenderAction.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ProteoToDevice
    [Serializable]
    public enum ProteoToDeviceCommands
    {
        None = 0,
        OpenForm,
        OpenModalForm,
        OpenMessageBox,
        OpenDialogBox,
        OpenInputBox,
        CloseForm,
        UIAction,
        FormEvent,
        VBRenderAction
    }
    #endregion
}
