namespace FWBO_REPORTSERVICES.ReportService {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://www.solradex.com/rs", ConfigurationName="ReportService.rs_PortType")]
    public interface rs_PortType {
        
        [System.ServiceModel.OperationContractAttribute(Action="crea_datasource_procedura", ReplyAction="*")]
        crea_datasource_proceduraResponse crea_datasource_procedura(crea_datasource_proceduraRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="crea_datasource_procedura", ReplyAction="*")]
        System.Threading.Tasks.Task<crea_datasource_proceduraResponse> crea_datasource_proceduraAsync(crea_datasource_proceduraRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="delete_resource", ReplyAction="*")]
        delete_resourceResponse delete_resource(delete_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="delete_resource", ReplyAction="*")]
        System.Threading.Tasks.Task<delete_resourceResponse> delete_resourceAsync(delete_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="download_resource", ReplyAction="*")]
        download_resourceResponse download_resource(download_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="download_resource", ReplyAction="*")]
        System.Threading.Tasks.Task<download_resourceResponse> download_resourceAsync(download_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="end_session", ReplyAction="*")]
        end_sessionResponse end_session(end_sessionRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="end_session", ReplyAction="*")]
        System.Threading.Tasks.Task<end_sessionResponse> end_sessionAsync(end_sessionRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_file_resource", ReplyAction="*")]
        get_file_resourceResponse get_file_resource(get_file_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_file_resource", ReplyAction="*")]
        System.Threading.Tasks.Task<get_file_resourceResponse> get_file_resourceAsync(get_file_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_folder_resource", ReplyAction="*")]
        get_folder_resourceResponse get_folder_resource(get_folder_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_folder_resource", ReplyAction="*")]
        System.Threading.Tasks.Task<get_folder_resourceResponse> get_folder_resourceAsync(get_folder_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_jdbc_datasource", ReplyAction="*")]
        get_jdbc_datasourceResponse get_jdbc_datasource(get_jdbc_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_jdbc_datasource", ReplyAction="*")]
        System.Threading.Tasks.Task<get_jdbc_datasourceResponse> get_jdbc_datasourceAsync(get_jdbc_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_jndi_jdbc_datasource", ReplyAction="*")]
        get_jndi_jdbc_datasourceResponse get_jndi_jdbc_datasource(get_jndi_jdbc_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_jndi_jdbc_datasource", ReplyAction="*")]
        System.Threading.Tasks.Task<get_jndi_jdbc_datasourceResponse> get_jndi_jdbc_datasourceAsync(get_jndi_jdbc_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_report_unit", ReplyAction="*")]
        get_report_unitResponse get_report_unit(get_report_unitRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_report_unit", ReplyAction="*")]
        System.Threading.Tasks.Task<get_report_unitResponse> get_report_unitAsync(get_report_unitRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_resources", ReplyAction="*")]
        get_resourcesResponse get_resources(get_resourcesRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_resources", ReplyAction="*")]
        System.Threading.Tasks.Task<get_resourcesResponse> get_resourcesAsync(get_resourcesRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_visualize_url", ReplyAction="*")]
        get_visualize_urlResponse get_visualize_url(get_visualize_urlRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="get_visualize_url", ReplyAction="*")]
        System.Threading.Tasks.Task<get_visualize_urlResponse> get_visualize_urlAsync(get_visualize_urlRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="report_output", ReplyAction="*")]
        report_outputResponse report_output(report_outputRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="report_output", ReplyAction="*")]
        System.Threading.Tasks.Task<report_outputResponse> report_outputAsync(report_outputRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="report_status", ReplyAction="*")]
        report_statusResponse report_status(report_statusRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="report_status", ReplyAction="*")]
        System.Threading.Tasks.Task<report_statusResponse> report_statusAsync(report_statusRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="run_report", ReplyAction="*")]
        run_reportResponse run_report(run_reportRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="run_report", ReplyAction="*")]
        System.Threading.Tasks.Task<run_reportResponse> run_reportAsync(run_reportRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="server_info", ReplyAction="*")]
        server_infoResponse server_info(server_infoRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="server_info", ReplyAction="*")]
        System.Threading.Tasks.Task<server_infoResponse> server_infoAsync(server_infoRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_datasource", ReplyAction="*")]
        upload_datasourceResponse upload_datasource(upload_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_datasource", ReplyAction="*")]
        System.Threading.Tasks.Task<upload_datasourceResponse> upload_datasourceAsync(upload_datasourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_report_unit", ReplyAction="*")]
        upload_report_unitResponse upload_report_unit(upload_report_unitRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_report_unit", ReplyAction="*")]
        System.Threading.Tasks.Task<upload_report_unitResponse> upload_report_unitAsync(upload_report_unitRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_resource", ReplyAction="*")]
        upload_resourceResponse upload_resource(upload_resourceRequest request);
        
        [System.ServiceModel.OperationContractAttribute(Action="upload_resource", ReplyAction="*")]
        System.Threading.Tasks.Task<upload_resourceResponse> upload_resourceAsync(upload_resourceRequest request);
    }
}
