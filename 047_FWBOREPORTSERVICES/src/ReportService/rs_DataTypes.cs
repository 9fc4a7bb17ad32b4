// Hand-written data contracts of the "rs" report service (the generated proxy code was missing).
// Every result carries retcod and message; the ones that CLSFW_REPORTSERVICES reads also carry their
// payload (server info, folder, file, JDBC data source). The results of the operations that nothing
// calls carry no more than retcod and message.
using System.Runtime.Serialization;

namespace FWBO_REPORTSERVICES.ReportService
{
    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseMessage
    {
        [DataMember(Order = 0)] public int retcod;
        [DataMember(Order = 1)] public string message;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ServerInfo
    {
        [DataMember(Order = 0)] public string licenseType;
        [DataMember(Order = 1)] public string features;
        [DataMember(Order = 2)] public string editionName;
        [DataMember(Order = 3)] public string edition;
        [DataMember(Order = 4)] public string version;
        [DataMember(Order = 5)] public string build;
        [DataMember(Order = 6)] public string expiration;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class Resource
    {
        [DataMember(Order = 0)] public int version;
        [DataMember(Order = 1)] public int permissionMask;
        [DataMember(Order = 2)] public string creationDate;
        [DataMember(Order = 3)] public string updateDate;
        [DataMember(Order = 4)] public string label;
        [DataMember(Order = 5)] public string description;
        [DataMember(Order = 6)] public string uri;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class Folder : Resource
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class File : Resource
    {
        [DataMember(Order = 0)] public string type;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class JdbcDataSource : Resource
    {
        [DataMember(Order = 0)] public string connectionUrl;
        [DataMember(Order = 1)] public string driverClass;
        [DataMember(Order = 2)] public string username;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseServerInfo : ResponseMessage
    {
        [DataMember(Order = 0)] public ServerInfo info;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseFolder : ResponseMessage
    {
        [DataMember(Order = 0)] public Folder folder;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseFile : ResponseMessage
    {
        [DataMember(Order = 0)] public File file;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseJdbcDataSource : ResponseMessage
    {
        [DataMember(Order = 0)] public JdbcDataSource jdbcDataSource;
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseJndiJdbcDataSource : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseDownload : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseReportUnit : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseResources : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseVisualize : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseReportExecutionExports : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseReportStatus : ResponseMessage
    {
    }

    [DataContract(Namespace = "http://www.solradex.com/rs")]
    public class ResponseRunReport : ResponseMessage
    {
    }
}
