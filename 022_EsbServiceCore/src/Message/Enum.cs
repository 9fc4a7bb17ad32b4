/*
 * Enumerations for the message layer (commands, custom command codes, message kinds, parameter
 * keys and response codes) plus service configuration choices. The XmlEnum attributes fix the
 * exact text XmlSerializer reads and writes, so that text stays the same if a member is renamed.
 */
using System.Xml.Serialization;

namespace EsbServiceCore.Message
{
    public enum ECommand
    {
        UNDEF,
        PING,
        START,
        STOP,
        RESET,
        SHUTDOWN,
        SUSPEND,
        RESUME,
        GETSTATUS,
        CUSTOM,
        /// <summary>
        /// Alias of CUSTOM sharing the value 9, so both spellings parse to the same command;
        /// ToString on 9 may give either name.
        /// </summary>
        Custom = CUSTOM
    }

    public enum EGenericCustomCommand
    {
        Create,
        Delete,
        Update,
        Query,
        Close,
        CompanyChange,
        CanEndWorkarea,
        CanChangeCompanyCode
    }
	
    public enum EMessageType
    {
        Identity,
        Request,
        Response,
        Command
    }

    public enum EParameters
    {
        Server,
        SessionId,
        Session,
        Context,
        Config,
        ErrorMsg,
        CustomCmd,
        RequestMsg,
        ResponseMsg,
        Source,
        Target,
        ReplayTo,
        Status,
        /// <summary>
        /// Alias of CustomCmd, value 6.
        /// </summary>
        CommandCode = CustomCmd,
        /// <summary>
        /// Set explicitly to 13, because after the alias the implicit numbering would restart at 7
        /// and collide with RequestMsg; Result then follows as 14.
        /// </summary>
        OriginalMessageId = Status + 1,
        Result
    }

    public enum EResponse
    {
        /// <summary>
        /// PONG is 0, so default(EResponse) and any unset field read as PONG rather than UNDEF.
        /// </summary>
        PONG,
        UNDEF,
        OK,
        ERROR,
        WARNING,
        STATUS,
        Yes,
        No
    }

    public enum ServiceEnumControllerType
    {
        [XmlEnum("NotDefined")]
        NotDefined,
        [XmlEnum("RdpSession")]
        RdpSession,
        [XmlEnum("ProcSession")]
        ProcSession,
        [XmlEnum("AppSession")]
        AppSession,
        [XmlEnum("ODataSession")]
        ODataSession
    }
	
    public enum ServiceEnumInstanceMode
    {
        [XmlEnum("PipeSingleInstance")]
        PipeSingleInstance,
        /// <summary>
        /// Configuration XML must use this spelling exactly as written, since it is the serialized
        /// text.
        /// </summary>
        [XmlEnum("PipeMultyInstance")]
        PipeMultyInstance,
        [XmlEnum("GlobalSingleInstance")]
        GlobalSingleInstance,
        [XmlEnum("GlobalMultyInstance")]
        GlobalMultyInstance
    }

    public enum ServiceEnumQueue
    {
        [XmlEnum("NotDefined")]
        NotDefined,
        [XmlEnum("InternalQueueParserIn")]
        InternalQueueParserIn,
        [XmlEnum("InternalQueueParserOut")]
        InternalQueueParserOut,
        [XmlEnum("InternalQueueParserInOut")]
        InternalQueueParserInOut,
        [XmlEnum("ExternalQueueParserIn")]
        ExternalQueueParserIn,
        [XmlEnum("ExternalQueueParserOut")]
        ExternalQueueParserOut,
        [XmlEnum("ExternalQueueParserInOut")]
        ExternalQueueParserInOut,
        [XmlEnum("AllQueueParserIn")]
        AllQueueParserIn,
        [XmlEnum("AllQueueParserOut")]
        AllQueueParserOut,
        [XmlEnum("AllQueueParserInOut")]
        AllQueueParserInOut
    }

    public enum ServiceEnumType
    {
        [XmlEnum("Service")]
        Service,
        /// <summary>
        /// Configuration XML must carry this spelling exactly as written to map to this member.
        /// </summary>
        [XmlEnum("Trasformer")]
        Trasformer,
        [XmlEnum("Enhancer")]
        Enhancer,
        [XmlEnum("Proxer")]
        Proxer,
        [XmlEnum("Router")]
        Router,
        [XmlEnum("EndPoint")]
        EndPoint,
        [XmlEnum("Processor")]
        Processor,
        [XmlEnum("Controller")]
        Controller		
    }	
}
