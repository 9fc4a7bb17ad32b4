/*
 * Enumerations that classify the messages exchanged between devices, applications, services and
 * the hub named Proteo. Some describe the message itself: device, application, direction, program
 * and message type. The others list the commands allowed on each route. Every enum is marked
 * Serializable, and every one starts with None. Unless a value is given explicitly, members are
 * numbered from 0 in source order, so None is the default of any field of these types. Inserting,
 * removing or reordering members changes the numbers of the members after them.
 */
using System;

namespace SolraDex.AlyCE.UI.Shared.Messages
{
    #region Enum

    /// <summary>
    /// Numbered None 0 through Mobile 4.
    /// </summary>
    [Serializable]
    public enum ProteoDeviceType
    {
        None,
        Desktop,
        Browser,
        Tablet,
        Mobile
    }

    [Serializable]
    public enum ProteoApplicationType
    {
        None,
        Alyante
    }

    /// <summary>
    /// Names that differ only in style, such as DeviceToProteo (1) and Device_Proteo (6), are
    /// separate members with separate numbers.
    /// </summary>
    [Serializable]
    public enum ProteoMessageDirection
    {
        None,
        DeviceToProteo,
        ProteoToDevice,
        ServiceToProteo,
        ProteoToService,
        ClientToProteo,
        Client_To_Service,
        Device_Proteo,
        Event,
        Proteo_Service,
        Proteo_To_Device,
        Request,
        Service_Proteo
    }

    [Serializable]
    public enum ProteoProgramType
    {
        None,
        Process,
        Form,
        Service,
        UI
    }

    [Serializable]
    public enum ProteoMessageType
    {
        None,
        Request,
        Response,
        Action,
        FrmkAction,
        AdpRequest,
        Async,
        Execute,
        Notify,
        Suspend,
        TriPartite
    }

    /// <summary>
    /// The sequential members run from None 0 to StartNewProgram 13. New members added before
    /// CloseWorkArea continue from 14.
    /// </summary>
    [Serializable]
    public enum DeviceToProteoCommands
    {
        None,
        StartNewProcess,
        ExecuteOperation,
        ExecuteEvent,
        getListOfProcess,
        getListOfRunningInstances,
        getListOfPersistedInstances,
        VBRenderAction,
        ClearProgramControl,
        CreateProgram,
        EventRequest,
        OperationRequest,
        StartNewInstance,
        StartNewProgram,

        /// <summary>
        /// The explicit 999 keeps this member's number fixed however many members come before it,
        /// and Obsolete makes the compiler warn wherever it is used.
        /// </summary>
        [Obsolete("rimuovere il messaggio specifico")]
        CloseWorkArea = 999
    }

    /// <summary>
    /// The obsolete members still hold numbers 1 to 8, which puts VBRenderAction at 9 and Keyboard
    /// at 11. Deleting them would shift those numbers.
    /// </summary>
    [Serializable]
    public enum ProteoToDeviceCommands
    {
        None,
        [Obsolete("non usare")]
        OpenForm,
        [Obsolete("non usare")]
        OpenModalForm,
        [Obsolete("non usare")]
        OpenMessageBox,
        [Obsolete("non usare")]
        OpenDialogBox,
        [Obsolete("non usare")]
        OpenInputBox,
        [Obsolete("non usare")]
        CloseForm,
        [Obsolete("non usare")]
        UIAction,
        [Obsolete("non usare")]
        FormEvent,
        VBRenderAction,
        ControlCollection,
        Keyboard
    }

    [Serializable]
    public enum ProteoServiceType
    {
        None,
        Lookup,
        UISchema
    }

    [Serializable]
    public enum ProteoToProteoCommands
    {
        None,
        CloseForm
    }

    [Serializable]
    public enum ProteoToServiceCommands
    {
        None,
        Execute,
        CancelExecute,
        SessionData,
        StartProgram,
        DataFromExternalProgram,
        CanEndWorkarea,
        CanChangeCompany,
        CloseProgram,
        CanChangeCompanyCode,
        GetSessionData,
        RunTimeCallBack,
        Screen,
        StartRequest
    }

    /// <summary>
    /// CanEndWorkArea (6) and CanEndWorkarea (12), and likewise CloseWorkArea (7) and CloseWorkarea
    /// (13), differ only in letter case and are distinct values.
    /// </summary>
    [Serializable]
    public enum ServiceToProteoCommands
    {
        None,
        ExecutionCompleted,
        ExecutionFailed,
        SessionData,
        DataFromExternalProgram,
        StartProgram,
        CanEndWorkArea,
        CloseWorkArea,
        CanChangeCompany,
        UpdateSessionData,
        CloseProgram,
        CanChangeCompanyCode,
        CanEndWorkarea,
        CloseWorkarea,
        CreateProgram,
        GetSessionData,
        ModifySessionData,
        Response,
        ReturnValue,
        StartNewProgram
    }

    /// <summary>
    /// The four enums from here to ServiceToApplicationCommands form two request and result pairs.
    /// Execute and CancelExecute are 1 and 2, and ExecutionCompleted and ExecutionFailed are also 1
    /// and 2, so the numbers alone do not say which enum a value came from.
    /// </summary>
    [Serializable]
    public enum DeviceToServiceCommands
    {
        None,
        Execute,
        CancelExecute
    }
    [Serializable]
    public enum ServiceToDeviceCommands
    {
        None,
        ExecutionCompleted,
        ExecutionFailed
    }
    [Serializable]
    public enum ApplicationToServiceCommands
    {
        None,
        Execute,
        CancelExecute
    }
    [Serializable]
    public enum ServiceToApplicationCommands
    {
        None,
        ExecutionCompleted,
        ExecutionFailed
    }
    /// <summary>
    /// A start command (1) sits together with the two outcome values (2 and 3).
    /// </summary>
    [Serializable]
    public enum ApplicationToProteoCommands
    {
        None,
        StartNewProcess,
        ExecutionCompleted,
        ExecutionFailed
    }

    [Serializable]
    public enum ProteoToApplicationCommands
    {
        None,
        Execute,
        CancelExecute,
        OpenApplication
    }
    #endregion
}
