/*
 * Declares the COM types through which .NET code calls an external framework library. Three enums
 * fix the integer codes shared with it: program mode, outcome of a service request and window
 * state. Three ComImport interfaces describe a global object that launches programs, a service-bus
 * session that carries one request with its parameter line, data source and response, and the
 * service bus, which is initialized with a global object and hands out new or pending sessions. No
 * behaviour lives here; each call is forwarded by GUID and DispId to the COM implementation.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_LibSrv
{
    /// <summary>
    /// Tipologica Mode
    /// </summary>
    [Guid("44B6C8F2-E74C-11D2-AF3A-00A0244C5B50")]
    public enum Mode
    {
        /// <summary>
        /// Implicit values are 0, 1 and 2 in declaration order, so reordering changes the integers
        /// passed to COM.
        /// </summary>
        tsModify,
        tsQbe,
        tsInsert
    }

    /// <summary>
    /// Tipologica SBServiceRequestExit
    /// </summary>
    [Guid("E0EC748C-9FF5-4511-9162-B676BCC383FD")]
    public enum SBServiceRequestExit
    {

        /// <summary>
        /// Values are set explicitly to stay tied to the COM side; SBActionError jumps to 99 rather
        /// than continuing at 6.
        /// </summary>
        SBServiceNone = 0,
        SBServiceNotFound = 1,
        SBServiceClassNotPresent = 2,
        SBServiceParamsNedeed = 3,
        SBActionExecuted = 4,
        SBActionDeferred = 5,
        SBActionError = 99,
 
    }

    /// <summary>
    /// Tipologica WindowState
    /// </summary>
    [Guid("44B6C8F1-E74C-11D2-AF3A-00A0244C5B50")]
    public enum WindowState
    {
        /// <summary>
        /// Implicit values are 0, 1 and 2 in declaration order.
        /// </summary>
        Normale,
        Minimized,
        Maximized
    }
}

namespace FWBO_LibSrv
{
    /// <summary>
    /// Interface _CLSFW_Global
    /// </summary>
    [ComImport]
    [Guid("1AD4C059-79FF-45A0-BB63-B8F5C61A4009")]
    public interface _CLSFW_Global
    {
        /// <summary>
        /// The property and both accessors share one DispId, which is how IDispatch exposes a
        /// get/set pair as a single member.
        /// </summary>
        [DispId(1073938440)]
        CALNELIN_ANAGDITTA.CLSCO_DITTABASE Gcls_DittaCorrente
        {
            [DispId(1073938440)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [DispId(1073938440)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }

        [DispId(1073938435)]
        CLSFW_LibConnect Gcls_LibConnect
        {
            [DispId(1073938435)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [DispId(1073938435)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }

        /// <summary>
        /// Only a setter is declared, so the value can be assigned through this interface but not
        /// read back.
        /// </summary>
        Cinterface CallInterface
        {
            [DispId(1745027072)]
            [param: In]
            [param: Out]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }

        Cinterface ActiveInterface
        {
            [DispId(1745027073)]
            [param: In]
            [param: Out]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }

        /// <summary>
        /// CreateInstance is passed by reference in both directions, so the callee can change the
        /// caller's flag; omitted Optional value arguments arrive as their type's default, such as
        /// 0 or false, while ShowMethod and AskDitta default to true.
        /// </summary>
        [DispId(1610809387)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object ExecDllByIdVoceTS([In, Out, Optional] ref bool CreateInstance,
                                [In, Optional] int PvarIdVoceTS,
                                [In, Optional] bool InWindowModal,
                                [In, Optional] FWBO_LibSrv.Mode InProgramMode,
                                [In, Optional] FWBO_LibSrv.WindowState InWindowState,
                                [In, Optional] int InLeft,
                                [In, Optional] int InTop,
                                [In, Optional] bool RichiestaDitta,
                                [In] bool ShowMethod = true,
                                [In] bool AskDitta = true);


        /// <summary>
        /// Same argument list as ExecDllByIdVoceTS plus a trailing Param string, defaulting to
        /// empty; positions must stay in this order for COM.
        /// </summary>
        [DispId(1610809392)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object ExecDllByIdVoceTSWithParam([In, Out, Optional] ref bool CreateInstance,
                                        [In, Optional] int PvarIdVoceTS,
                                        [In, Optional] bool InWindowModal,
                                        [In, Optional] FWBO_LibSrv.Mode InProgramMode,
                                        [In, Optional] FWBO_LibSrv.WindowState InWindowState,
                                        [In, Optional] int InLeft,
                                        [In, Optional] int InTop,
                                        [In, Optional] bool RichiestaDitta,
                                        [In] bool ShowMethod = true,
                                        [In] bool AskDitta = true,
                                        [In, MarshalAs(UnmanagedType.BStr)] string Param = "");
    }


    /// <summary>
    /// Interface _CLSFW_SBSession
    /// </summary>
    [ComImport]
    [Guid("4F854AD1-072B-40DE-84E6-7E027F4D84FF")]
    public interface _CLSFW_SBSession
    {
        [DispId(1745027078)]
        int ActionID
        {
            [DispId(1745027078)]
            get;
        }

        [DispId(1745027077)]
        string ActionCode
        {
            [DispId(1745027077)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(1745027076)]
        string ProcessToken
        {
            [DispId(1745027076)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(1745027075)]
        int ErrorCode
        {
            [DispId(1745027075)]
            get;
        }

        [DispId(1745027074)]
        string ErrorDescription
        {
            [DispId(1745027074)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Returned as a late-bound IDispatch object, so callers must cast or call it dynamically
        /// to reach its members.
        /// </summary>
        [DispId(1745027073)]
        object PropertiesSession
        {
            [DispId(1745027073)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
        }

        [DispId(1745027072)]
        FWBO_LibSrv.CLSFW_Global ClasseGlobale
        {
            [DispId(1745027072)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1610809351)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetNewDS([In, MarshalAs(UnmanagedType.BStr)] string ProgID );


        /// <summary>
        /// The outcome comes back as an SBServiceRequestExit code; ds may be omitted and
        /// RequesterID defaults to 0.
        /// </summary>
        [DispId(1610809352)]
        FWBO_LibSrv.SBServiceRequestExit ServiceRequest([In] int ActionID,
                                                        [In, MarshalAs(UnmanagedType.BStr)] string StrParams,
                                                        [In, Optional, MarshalAs(UnmanagedType.IDispatch)] object ds,
                                                        [In] int RequesterID = 0);

        /// <summary>
        /// UnmanagedType.Struct marshals the object return as a VARIANT, so the result may be any
        /// COM value or object.
        /// </summary>
        [DispId(1610809353)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object AvviaGestioneCollegata([In] int IdVoceTS,
                                                    [In, MarshalAs(UnmanagedType.BStr)] string StrParams = "",
                                                    [In] bool IsModal = true);

        [DispId(1610809354)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetDataSource();

        [DispId(1610809355)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetParameterLine();

        /// <summary>
        /// Optional with DefaultParameterValue makes an omitted StrParams arrive as an empty
        /// string.
        /// </summary>
        [DispId(1610809356)]
        bool SendServiceResponse([In, Optional, DefaultParameterValue(""), MarshalAs(UnmanagedType.BStr)] string StrParams,
                                [In, Optional, MarshalAs(UnmanagedType.IDispatch)] object ds);


        /// <summary>
        /// Both arguments are passed by reference in both directions, so the callee fills ds and
        /// Response in place and returns the bool alongside them.
        /// </summary>
        [DispId(1610809357)]
        bool ReceiveServiceResponse([In, Out, MarshalAs(UnmanagedType.IDispatch)] ref object ds,
                                    [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Response);

        [DispId(1610809358)]
        bool CloseRequest();

        /// <summary>
        /// ParameterLine is passed by value, so neither method can alter the caller's string;
        /// SetValue's result must be used to see any change.
        /// </summary>
        [DispId(1610809359)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetValue([In, MarshalAs(UnmanagedType.BStr)] string ParameterLine,
                        [In, MarshalAs(UnmanagedType.BStr)] string Parameter);

        [DispId(1610809360)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SetValue([In, MarshalAs(UnmanagedType.BStr)] string ParameterLine,
                                            [In, MarshalAs(UnmanagedType.BStr)] string Parameter,
                                            [In, MarshalAs(UnmanagedType.BStr)] string Value);

        [DispId(1610809361)]
        void Terminate();
    }

    [ComImport]
    [Guid("46DAE607-E235-43B8-8FC9-35A2A14B9D86")]
    public interface _CLSFW_ServiceBus
    {

        /// <summary>
        /// The global object is passed by reference in both directions, so the callee may replace
        /// the caller's reference.
        /// </summary>
        [DispId(1610809346)]
        void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref FWBO_LibSrv.CLSFW_Global val);


        /// <summary>
        /// DispIds need only be unique within one interface, which is why numbers such as
        /// 1745027073 recur across these declarations.
        /// </summary>
        [DispId(1745027073)]
        int ErrorCode
        {
            [DispId(1745027073)]
            get;
        }

        [DispId(1745027072)]
        string ErrorDescription
        {
            [DispId(1745027072)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(1610809347)]
        [return: MarshalAs(UnmanagedType.Interface)]
        FWBO_LibSrv.CLSFW_SBSession GetNewSession();

        [DispId(1610809348)]
        [return: MarshalAs(UnmanagedType.Interface)]
        FWBO_LibSrv.CLSFW_SBSession GetNextPendingSession();

        [DispId(1610809349)]
        bool EOFPendingSession();

        /// <summary>
        /// Both loaders return an int and default the requester to 0; GetNextPendingSession and
        /// EOFPendingSession then walk what was loaded.
        /// </summary>
        [DispId(1610809350)]
        int LoadPendingRequests([In] int ActionID,
                                [In] int IdRequester = 0);

        [DispId(1610809351)]
        int LoadPendingResponses([In] int ActionID,
                                [In] int IdRequester = 0);

        [DispId(1610809352)]
        void Terminate();
    }
}
