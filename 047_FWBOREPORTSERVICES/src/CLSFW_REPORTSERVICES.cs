using System;
using System.Runtime.InteropServices;
using System.ServiceModel;
using System.ServiceModel.Channels;
using FWBO_REPORTSERVICES.COMClasses;
using FWBO_REPORTSERVICES.Interfaces;
using FWBO_REPORTSERVICES.ReportService;

namespace FWBO_REPORTSERVICES
{
    /// <summary>
    /// COM entry point of the report-service client (the class was missing from the sources). Initialize
    /// sets the token and the endpoint; every call then sends its SOAP request with the token in the
    /// X-TS-TOKEN HTTP header (as the other FWBO service clients do) and hands the answer back as a COM
    /// result object. A failed call gives retcod -1 and the exception message instead of throwing.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("FWBO_REPORTSERVICES.CLSFW_REPORTSERVICES")]
    public class CLSFW_REPORTSERVICES : ICLSFW_REPORTSERVICES
    {
        private string _token;
        private rs_PortTypeClient _client;

        public void Initialize(string CurrentToken, string EndPoint)
        {
            _token = CurrentToken;
            BasicHttpBinding binding = new BasicHttpBinding();
            if (EndPoint.StartsWith("https", StringComparison.OrdinalIgnoreCase))
                binding.Security.Mode = BasicHttpSecurityMode.Transport;
            binding.MaxReceivedMessageSize = int.MaxValue;
            binding.MaxBufferSize = int.MaxValue;
            binding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            binding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            _client = new rs_PortTypeClient(binding, new EndpointAddress(EndPoint));
        }

        private T Call<T>(Func<rs_PortTypeClient, T> operation)
        {
            if (_client == null)
                throw new InvalidOperationException("Initialize non eseguito");
            using (new OperationContextScope(_client.InnerChannel))
            {
                HttpRequestMessageProperty http = new HttpRequestMessageProperty();
                http.Headers["X-TS-TOKEN"] = _token;
                OperationContext.Current.OutgoingMessageProperties[HttpRequestMessageProperty.Name] = http;
                return operation(_client);
            }
        }

        private static IResponseMessage Message(ReportService.ResponseMessage result)
        {
            return new COMClasses.ResponseMessage { retcod = result.retcod, message = result.message };
        }

        private static IResponseMessage Error(Exception ex)
        {
            return new COMClasses.ResponseMessage { retcod = -1, message = ex.Message };
        }

        public IResponseServerInfo Server_Info()
        {
            try
            {
                ReportService.ResponseServerInfo result = Call(c => c.server_info());
                COMClasses.ResponseServerInfo response = new COMClasses.ResponseServerInfo { retcod = result.retcod, message = result.message };
                if (result.info != null)
                    response.info = new COMClasses.ServerInfo
                    {
                        licenseType = result.info.licenseType,
                        features = result.info.features,
                        editionName = result.info.editionName,
                        edition = result.info.edition,
                        version = result.info.version,
                        build = result.info.build,
                        expiration = result.info.expiration
                    };
                return response;
            }
            catch (Exception ex)
            {
                return new COMClasses.ResponseServerInfo { retcod = -1, message = ex.Message };
            }
        }

        public IResponseMessage Crea_Datasource_Procedura(int id_proc, string pathToFolder, string name)
        {
            try
            {
                return Message(Call(c => c.crea_datasource_procedura(id_proc, pathToFolder, name)));
            }
            catch (Exception ex)
            {
                return Error(ex);
            }
        }

        public IResponseMessage Upload_Datasource(string pathToFolder, string name, string description, string connectionUrl,
                                                   string dts_username = "None", string dts_password = "None")
        {
            try
            {
                return Message(Call(c => c.upload_datasource(pathToFolder, name, description, connectionUrl, dts_username, dts_password)));
            }
            catch (Exception ex)
            {
                return Error(ex);
            }
        }

        /// <summary>sFileData holds the file content in Base64, as a COM string can carry it.</summary>
        public IResponseMessage Upload_Resource(string pathToFolder, string sFileData, string name, string description, string fileType, string overwrite, string createFolders)
        {
            try
            {
                byte[] fileData = Convert.FromBase64String(sFileData);
                return Message(Call(c => c.upload_resource(pathToFolder, fileData, name, description, fileType, overwrite, createFolders)));
            }
            catch (Exception ex)
            {
                return Error(ex);
            }
        }

        /// <summary>sFileData holds the report unit (JRXML) content in Base64.</summary>
        public IResponseMessage Upload_Report_Unit(string pathToFolder, string sFileData, string name, string description, string datasourceName, string overwrite, string createFolders)
        {
            try
            {
                byte[] fileData = Convert.FromBase64String(sFileData);
                return Message(Call(c => c.upload_report_unit(pathToFolder, fileData, name, description, datasourceName, overwrite, createFolders)));
            }
            catch (Exception ex)
            {
                return Error(ex);
            }
        }

        public IResponseFolder Get_Folder_Resource(string resourcePath)
        {
            try
            {
                ReportService.ResponseFolder result = Call(c => c.get_folder_resource(resourcePath));
                COMClasses.ResponseFolder response = new COMClasses.ResponseFolder { retcod = result.retcod, message = result.message };
                if (result.folder != null)
                    response.folder = new COMClasses.Folder
                    {
                        version = result.folder.version,
                        permissionMask = result.folder.permissionMask,
                        creationDate = result.folder.creationDate,
                        updateDate = result.folder.updateDate,
                        label = result.folder.label,
                        description = result.folder.description,
                        uri = result.folder.uri
                    };
                return response;
            }
            catch (Exception ex)
            {
                return new COMClasses.ResponseFolder { retcod = -1, message = ex.Message };
            }
        }

        public IResponseMessage Delete_Resource(string resourcePath)
        {
            try
            {
                return Message(Call(c => c.delete_resource(resourcePath)));
            }
            catch (Exception ex)
            {
                return Error(ex);
            }
        }

        public IResponseFile Get_File_Resource(string resourcePath)
        {
            try
            {
                ReportService.ResponseFile result = Call(c => c.get_file_resource(resourcePath));
                COMClasses.ResponseFile response = new COMClasses.ResponseFile { retcod = result.retcod, message = result.message };
                if (result.file != null)
                    response.file = new COMClasses.File
                    {
                        version = result.file.version,
                        permissionMask = result.file.permissionMask,
                        creationDate = result.file.creationDate,
                        updateDate = result.file.updateDate,
                        label = result.file.label,
                        description = result.file.description,
                        uri = result.file.uri,
                        type = result.file.type
                    };
                return response;
            }
            catch (Exception ex)
            {
                return new COMClasses.ResponseFile { retcod = -1, message = ex.Message };
            }
        }

        public IResponseJdbcDataSource Get_Jdbc_Datasource(string resourcePath)
        {
            try
            {
                ReportService.ResponseJdbcDataSource result = Call(c => c.get_jdbc_datasource(resourcePath));
                COMClasses.ResponseJdbcDataSource response = new COMClasses.ResponseJdbcDataSource { retcod = result.retcod, message = result.message };
                if (result.jdbcDataSource != null)
                    response.jdbcDataSource = new COMClasses.JdbcDataSource
                    {
                        version = result.jdbcDataSource.version,
                        permissionMask = result.jdbcDataSource.permissionMask,
                        creationDate = result.jdbcDataSource.creationDate,
                        updateDate = result.jdbcDataSource.updateDate,
                        label = result.jdbcDataSource.label,
                        description = result.jdbcDataSource.description,
                        uri = result.jdbcDataSource.uri,
                        connectionUrl = result.jdbcDataSource.connectionUrl,
                        driverClass = result.jdbcDataSource.driverClass,
                        username = result.jdbcDataSource.username
                    };
                return response;
            }
            catch (Exception ex)
            {
                return new COMClasses.ResponseJdbcDataSource { retcod = -1, message = ex.Message };
            }
        }

        public IResponseMessage GetEmptyReponseMessage()
        {
            return new COMClasses.ResponseMessage { retcod = 0, message = "" };
        }
    }
}
