namespace FWBO_REPORTSERVICES.ReportService {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class rs_PortTypeClient : System.ServiceModel.ClientBase<rs_PortType>, rs_PortType {
        
        public rs_PortTypeClient() {
        }
        
        public rs_PortTypeClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public rs_PortTypeClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public rs_PortTypeClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public rs_PortTypeClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        crea_datasource_proceduraResponse rs_PortType.crea_datasource_procedura(crea_datasource_proceduraRequest request) {
            return base.Channel.crea_datasource_procedura(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage crea_datasource_procedura(int id_proc, string pathToFolder, string name) {
            crea_datasource_proceduraRequest inValue = new crea_datasource_proceduraRequest();
            inValue.id_proc = id_proc;
            inValue.pathToFolder = pathToFolder;
            inValue.name = name;
            crea_datasource_proceduraResponse retVal = ((rs_PortType)(this)).crea_datasource_procedura(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<crea_datasource_proceduraResponse> rs_PortType.crea_datasource_proceduraAsync(crea_datasource_proceduraRequest request) {
            return base.Channel.crea_datasource_proceduraAsync(request);
        }
        
        public System.Threading.Tasks.Task<crea_datasource_proceduraResponse> crea_datasource_proceduraAsync(int id_proc, string pathToFolder, string name) {
            crea_datasource_proceduraRequest inValue = new crea_datasource_proceduraRequest();
            inValue.id_proc = id_proc;
            inValue.pathToFolder = pathToFolder;
            inValue.name = name;
            return ((rs_PortType)(this)).crea_datasource_proceduraAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        delete_resourceResponse rs_PortType.delete_resource(delete_resourceRequest request) {
            return base.Channel.delete_resource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage delete_resource(string resourcePath) {
            delete_resourceRequest inValue = new delete_resourceRequest();
            inValue.resourcePath = resourcePath;
            delete_resourceResponse retVal = ((rs_PortType)(this)).delete_resource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<delete_resourceResponse> rs_PortType.delete_resourceAsync(delete_resourceRequest request) {
            return base.Channel.delete_resourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<delete_resourceResponse> delete_resourceAsync(string resourcePath) {
            delete_resourceRequest inValue = new delete_resourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).delete_resourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        download_resourceResponse rs_PortType.download_resource(download_resourceRequest request) {
            return base.Channel.download_resource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseDownload download_resource(string resourcePath) {
            download_resourceRequest inValue = new download_resourceRequest();
            inValue.resourcePath = resourcePath;
            download_resourceResponse retVal = ((rs_PortType)(this)).download_resource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<download_resourceResponse> rs_PortType.download_resourceAsync(download_resourceRequest request) {
            return base.Channel.download_resourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<download_resourceResponse> download_resourceAsync(string resourcePath) {
            download_resourceRequest inValue = new download_resourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).download_resourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        end_sessionResponse rs_PortType.end_session(end_sessionRequest request) {
            return base.Channel.end_session(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage end_session() {
            end_sessionRequest inValue = new end_sessionRequest();
            end_sessionResponse retVal = ((rs_PortType)(this)).end_session(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<end_sessionResponse> rs_PortType.end_sessionAsync(end_sessionRequest request) {
            return base.Channel.end_sessionAsync(request);
        }
        
        public System.Threading.Tasks.Task<end_sessionResponse> end_sessionAsync() {
            end_sessionRequest inValue = new end_sessionRequest();
            return ((rs_PortType)(this)).end_sessionAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_file_resourceResponse rs_PortType.get_file_resource(get_file_resourceRequest request) {
            return base.Channel.get_file_resource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseFile get_file_resource(string resourcePath) {
            get_file_resourceRequest inValue = new get_file_resourceRequest();
            inValue.resourcePath = resourcePath;
            get_file_resourceResponse retVal = ((rs_PortType)(this)).get_file_resource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_file_resourceResponse> rs_PortType.get_file_resourceAsync(get_file_resourceRequest request) {
            return base.Channel.get_file_resourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_file_resourceResponse> get_file_resourceAsync(string resourcePath) {
            get_file_resourceRequest inValue = new get_file_resourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).get_file_resourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_folder_resourceResponse rs_PortType.get_folder_resource(get_folder_resourceRequest request) {
            return base.Channel.get_folder_resource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseFolder get_folder_resource(string resourcePath) {
            get_folder_resourceRequest inValue = new get_folder_resourceRequest();
            inValue.resourcePath = resourcePath;
            get_folder_resourceResponse retVal = ((rs_PortType)(this)).get_folder_resource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_folder_resourceResponse> rs_PortType.get_folder_resourceAsync(get_folder_resourceRequest request) {
            return base.Channel.get_folder_resourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_folder_resourceResponse> get_folder_resourceAsync(string resourcePath) {
            get_folder_resourceRequest inValue = new get_folder_resourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).get_folder_resourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_jdbc_datasourceResponse rs_PortType.get_jdbc_datasource(get_jdbc_datasourceRequest request) {
            return base.Channel.get_jdbc_datasource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseJdbcDataSource get_jdbc_datasource(string resourcePath) {
            get_jdbc_datasourceRequest inValue = new get_jdbc_datasourceRequest();
            inValue.resourcePath = resourcePath;
            get_jdbc_datasourceResponse retVal = ((rs_PortType)(this)).get_jdbc_datasource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_jdbc_datasourceResponse> rs_PortType.get_jdbc_datasourceAsync(get_jdbc_datasourceRequest request) {
            return base.Channel.get_jdbc_datasourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_jdbc_datasourceResponse> get_jdbc_datasourceAsync(string resourcePath) {
            get_jdbc_datasourceRequest inValue = new get_jdbc_datasourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).get_jdbc_datasourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_jndi_jdbc_datasourceResponse rs_PortType.get_jndi_jdbc_datasource(get_jndi_jdbc_datasourceRequest request) {
            return base.Channel.get_jndi_jdbc_datasource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseJndiJdbcDataSource get_jndi_jdbc_datasource(string resourcePath) {
            get_jndi_jdbc_datasourceRequest inValue = new get_jndi_jdbc_datasourceRequest();
            inValue.resourcePath = resourcePath;
            get_jndi_jdbc_datasourceResponse retVal = ((rs_PortType)(this)).get_jndi_jdbc_datasource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_jndi_jdbc_datasourceResponse> rs_PortType.get_jndi_jdbc_datasourceAsync(get_jndi_jdbc_datasourceRequest request) {
            return base.Channel.get_jndi_jdbc_datasourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_jndi_jdbc_datasourceResponse> get_jndi_jdbc_datasourceAsync(string resourcePath) {
            get_jndi_jdbc_datasourceRequest inValue = new get_jndi_jdbc_datasourceRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).get_jndi_jdbc_datasourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_report_unitResponse rs_PortType.get_report_unit(get_report_unitRequest request) {
            return base.Channel.get_report_unit(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseReportUnit get_report_unit(string resourcePath) {
            get_report_unitRequest inValue = new get_report_unitRequest();
            inValue.resourcePath = resourcePath;
            get_report_unitResponse retVal = ((rs_PortType)(this)).get_report_unit(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_report_unitResponse> rs_PortType.get_report_unitAsync(get_report_unitRequest request) {
            return base.Channel.get_report_unitAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_report_unitResponse> get_report_unitAsync(string resourcePath) {
            get_report_unitRequest inValue = new get_report_unitRequest();
            inValue.resourcePath = resourcePath;
            return ((rs_PortType)(this)).get_report_unitAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_resourcesResponse rs_PortType.get_resources(get_resourcesRequest request) {
            return base.Channel.get_resources(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseResources get_resources(string resourceType) {
            get_resourcesRequest inValue = new get_resourcesRequest();
            inValue.resourceType = resourceType;
            get_resourcesResponse retVal = ((rs_PortType)(this)).get_resources(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_resourcesResponse> rs_PortType.get_resourcesAsync(get_resourcesRequest request) {
            return base.Channel.get_resourcesAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_resourcesResponse> get_resourcesAsync(string resourceType) {
            get_resourcesRequest inValue = new get_resourcesRequest();
            inValue.resourceType = resourceType;
            return ((rs_PortType)(this)).get_resourcesAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        get_visualize_urlResponse rs_PortType.get_visualize_url(get_visualize_urlRequest request) {
            return base.Channel.get_visualize_url(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseVisualize get_visualize_url() {
            get_visualize_urlRequest inValue = new get_visualize_urlRequest();
            get_visualize_urlResponse retVal = ((rs_PortType)(this)).get_visualize_url(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<get_visualize_urlResponse> rs_PortType.get_visualize_urlAsync(get_visualize_urlRequest request) {
            return base.Channel.get_visualize_urlAsync(request);
        }
        
        public System.Threading.Tasks.Task<get_visualize_urlResponse> get_visualize_urlAsync() {
            get_visualize_urlRequest inValue = new get_visualize_urlRequest();
            return ((rs_PortType)(this)).get_visualize_urlAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        report_outputResponse rs_PortType.report_output(report_outputRequest request) {
            return base.Channel.report_output(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseReportExecutionExports report_output(string requestId, string outputType) {
            report_outputRequest inValue = new report_outputRequest();
            inValue.requestId = requestId;
            inValue.outputType = outputType;
            report_outputResponse retVal = ((rs_PortType)(this)).report_output(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<report_outputResponse> rs_PortType.report_outputAsync(report_outputRequest request) {
            return base.Channel.report_outputAsync(request);
        }
        
        public System.Threading.Tasks.Task<report_outputResponse> report_outputAsync(string requestId, string outputType) {
            report_outputRequest inValue = new report_outputRequest();
            inValue.requestId = requestId;
            inValue.outputType = outputType;
            return ((rs_PortType)(this)).report_outputAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        report_statusResponse rs_PortType.report_status(report_statusRequest request) {
            return base.Channel.report_status(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseReportStatus report_status(string requestId) {
            report_statusRequest inValue = new report_statusRequest();
            inValue.requestId = requestId;
            report_statusResponse retVal = ((rs_PortType)(this)).report_status(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<report_statusResponse> rs_PortType.report_statusAsync(report_statusRequest request) {
            return base.Channel.report_statusAsync(request);
        }
        
        public System.Threading.Tasks.Task<report_statusResponse> report_statusAsync(string requestId) {
            report_statusRequest inValue = new report_statusRequest();
            inValue.requestId = requestId;
            return ((rs_PortType)(this)).report_statusAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        run_reportResponse rs_PortType.run_report(run_reportRequest request) {
            return base.Channel.run_report(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseRunReport run_report(string pathToReport) {
            run_reportRequest inValue = new run_reportRequest();
            inValue.pathToReport = pathToReport;
            run_reportResponse retVal = ((rs_PortType)(this)).run_report(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<run_reportResponse> rs_PortType.run_reportAsync(run_reportRequest request) {
            return base.Channel.run_reportAsync(request);
        }
        
        public System.Threading.Tasks.Task<run_reportResponse> run_reportAsync(string pathToReport) {
            run_reportRequest inValue = new run_reportRequest();
            inValue.pathToReport = pathToReport;
            return ((rs_PortType)(this)).run_reportAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        server_infoResponse rs_PortType.server_info(server_infoRequest request) {
            return base.Channel.server_info(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseServerInfo server_info() {
            server_infoRequest inValue = new server_infoRequest();
            server_infoResponse retVal = ((rs_PortType)(this)).server_info(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<server_infoResponse> rs_PortType.server_infoAsync(server_infoRequest request) {
            return base.Channel.server_infoAsync(request);
        }
        
        public System.Threading.Tasks.Task<server_infoResponse> server_infoAsync() {
            server_infoRequest inValue = new server_infoRequest();
            return ((rs_PortType)(this)).server_infoAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        upload_datasourceResponse rs_PortType.upload_datasource(upload_datasourceRequest request) {
            return base.Channel.upload_datasource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage upload_datasource(string pathToFolder, string name, string description, string connectionUrl, string dts_username, string dts_password) {
            upload_datasourceRequest inValue = new upload_datasourceRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.name = name;
            inValue.description = description;
            inValue.connectionUrl = connectionUrl;
            inValue.dts_username = dts_username;
            inValue.dts_password = dts_password;
            upload_datasourceResponse retVal = ((rs_PortType)(this)).upload_datasource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<upload_datasourceResponse> rs_PortType.upload_datasourceAsync(upload_datasourceRequest request) {
            return base.Channel.upload_datasourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<upload_datasourceResponse> upload_datasourceAsync(string pathToFolder, string name, string description, string connectionUrl, string dts_username, string dts_password) {
            upload_datasourceRequest inValue = new upload_datasourceRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.name = name;
            inValue.description = description;
            inValue.connectionUrl = connectionUrl;
            inValue.dts_username = dts_username;
            inValue.dts_password = dts_password;
            return ((rs_PortType)(this)).upload_datasourceAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        upload_report_unitResponse rs_PortType.upload_report_unit(upload_report_unitRequest request) {
            return base.Channel.upload_report_unit(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage upload_report_unit(string pathToFolder, byte[] fileData, string name, string description, string datasourceName, string overwrite, string createFolders) {
            upload_report_unitRequest inValue = new upload_report_unitRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.fileData = fileData;
            inValue.name = name;
            inValue.description = description;
            inValue.datasourceName = datasourceName;
            inValue.overwrite = overwrite;
            inValue.createFolders = createFolders;
            upload_report_unitResponse retVal = ((rs_PortType)(this)).upload_report_unit(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<upload_report_unitResponse> rs_PortType.upload_report_unitAsync(upload_report_unitRequest request) {
            return base.Channel.upload_report_unitAsync(request);
        }
        
        public System.Threading.Tasks.Task<upload_report_unitResponse> upload_report_unitAsync(string pathToFolder, byte[] fileData, string name, string description, string datasourceName, string overwrite, string createFolders) {
            upload_report_unitRequest inValue = new upload_report_unitRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.fileData = fileData;
            inValue.name = name;
            inValue.description = description;
            inValue.datasourceName = datasourceName;
            inValue.overwrite = overwrite;
            inValue.createFolders = createFolders;
            return ((rs_PortType)(this)).upload_report_unitAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        upload_resourceResponse rs_PortType.upload_resource(upload_resourceRequest request) {
            return base.Channel.upload_resource(request);
        }
        
        public FWBO_REPORTSERVICES.ReportService.ResponseMessage upload_resource(string pathToFolder, byte[] fileData, string name, string description, string fileType, string overwrite, string createFolders) {
            upload_resourceRequest inValue = new upload_resourceRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.fileData = fileData;
            inValue.name = name;
            inValue.description = description;
            inValue.fileType = fileType;
            inValue.overwrite = overwrite;
            inValue.createFolders = createFolders;
            upload_resourceResponse retVal = ((rs_PortType)(this)).upload_resource(inValue);
            return retVal.result;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<upload_resourceResponse> rs_PortType.upload_resourceAsync(upload_resourceRequest request) {
            return base.Channel.upload_resourceAsync(request);
        }
        
        public System.Threading.Tasks.Task<upload_resourceResponse> upload_resourceAsync(string pathToFolder, byte[] fileData, string name, string description, string fileType, string overwrite, string createFolders) {
            upload_resourceRequest inValue = new upload_resourceRequest();
            inValue.pathToFolder = pathToFolder;
            inValue.fileData = fileData;
            inValue.name = name;
            inValue.description = description;
            inValue.fileType = fileType;
            inValue.overwrite = overwrite;
            inValue.createFolders = createFolders;
            return ((rs_PortType)(this)).upload_resourceAsync(inValue);
        }
    }
}
