// Hand-written message contracts of the "rs" report service (the generated proxy code was missing):
// one request and one response message per rs_PortType operation, wrapped in the service namespace.
using System.ServiceModel;

namespace FWBO_REPORTSERVICES.ReportService
{
    [MessageContract(WrapperName = "crea_datasource_procedura", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class crea_datasource_proceduraRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public int id_proc;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 1)]
        public string pathToFolder;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 2)]
        public string name;
    }

    [MessageContract(WrapperName = "crea_datasource_proceduraResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class crea_datasource_proceduraResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }

    [MessageContract(WrapperName = "delete_resource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class delete_resourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "delete_resourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class delete_resourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }

    [MessageContract(WrapperName = "download_resource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class download_resourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "download_resourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class download_resourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseDownload result;
    }

    [MessageContract(WrapperName = "end_session", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class end_sessionRequest
    {
    }

    [MessageContract(WrapperName = "end_sessionResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class end_sessionResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }

    [MessageContract(WrapperName = "get_file_resource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_file_resourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "get_file_resourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_file_resourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseFile result;
    }

    [MessageContract(WrapperName = "get_folder_resource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_folder_resourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "get_folder_resourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_folder_resourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseFolder result;
    }

    [MessageContract(WrapperName = "get_jdbc_datasource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_jdbc_datasourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "get_jdbc_datasourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_jdbc_datasourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseJdbcDataSource result;
    }

    [MessageContract(WrapperName = "get_jndi_jdbc_datasource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_jndi_jdbc_datasourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "get_jndi_jdbc_datasourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_jndi_jdbc_datasourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseJndiJdbcDataSource result;
    }

    [MessageContract(WrapperName = "get_report_unit", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_report_unitRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourcePath;
    }

    [MessageContract(WrapperName = "get_report_unitResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_report_unitResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseReportUnit result;
    }

    [MessageContract(WrapperName = "get_resources", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_resourcesRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string resourceType;
    }

    [MessageContract(WrapperName = "get_resourcesResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_resourcesResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseResources result;
    }

    [MessageContract(WrapperName = "get_visualize_url", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_visualize_urlRequest
    {
    }

    [MessageContract(WrapperName = "get_visualize_urlResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class get_visualize_urlResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseVisualize result;
    }

    [MessageContract(WrapperName = "report_output", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class report_outputRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string requestId;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 1)]
        public string outputType;
    }

    [MessageContract(WrapperName = "report_outputResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class report_outputResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseReportExecutionExports result;
    }

    [MessageContract(WrapperName = "report_status", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class report_statusRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string requestId;
    }

    [MessageContract(WrapperName = "report_statusResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class report_statusResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseReportStatus result;
    }

    [MessageContract(WrapperName = "run_report", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class run_reportRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string pathToReport;
    }

    [MessageContract(WrapperName = "run_reportResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class run_reportResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseRunReport result;
    }

    [MessageContract(WrapperName = "server_info", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class server_infoRequest
    {
    }

    [MessageContract(WrapperName = "server_infoResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class server_infoResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseServerInfo result;
    }

    [MessageContract(WrapperName = "upload_datasource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_datasourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string pathToFolder;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 1)]
        public string name;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 2)]
        public string description;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 3)]
        public string connectionUrl;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 4)]
        public string dts_username;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 5)]
        public string dts_password;
    }

    [MessageContract(WrapperName = "upload_datasourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_datasourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }

    [MessageContract(WrapperName = "upload_report_unit", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_report_unitRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string pathToFolder;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 1)]
        public byte[] fileData;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 2)]
        public string name;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 3)]
        public string description;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 4)]
        public string datasourceName;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 5)]
        public string overwrite;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 6)]
        public string createFolders;
    }

    [MessageContract(WrapperName = "upload_report_unitResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_report_unitResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }

    [MessageContract(WrapperName = "upload_resource", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_resourceRequest
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public string pathToFolder;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 1)]
        public byte[] fileData;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 2)]
        public string name;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 3)]
        public string description;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 4)]
        public string fileType;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 5)]
        public string overwrite;

        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 6)]
        public string createFolders;
    }

    [MessageContract(WrapperName = "upload_resourceResponse", WrapperNamespace = "http://www.solradex.com/rs", IsWrapped = true)]
    public class upload_resourceResponse
    {
        [MessageBodyMember(Namespace = "http://www.solradex.com/rs", Order = 0)]
        public ResponseMessage result;
    }
}
