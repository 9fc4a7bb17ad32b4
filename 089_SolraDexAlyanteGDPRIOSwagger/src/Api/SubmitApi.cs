// Missing generated code (swagger-codegen client), written from ISubmitApi and its caller (088): sends the privacy
// logs (POST /log) and the tamper alerts (POST /report) of an installation to the log-storage API.
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using RestSharp;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
using SolraDex.Alyante.GDPR.IO.Swagger.Model;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Api
{
    /// <summary>
    /// Represents a collection of functions to interact with the API endpoints
    /// </summary>
    public partial class SubmitApi : ISubmitApi
    {
        private ExceptionFactory _exceptionFactory = (name, response) => null;

        public SubmitApi(Configuration configuration = null)
        {
            Configuration = configuration ?? new Configuration();
            ExceptionFactory = Configuration.DefaultExceptionFactory;
        }

        public Configuration Configuration { get; set; }

        public string GetBasePath()
        {
            return Configuration.ApiClient.RestClient.BaseUrl.ToString();
        }

        public ExceptionFactory ExceptionFactory
        {
            get
            {
                if (_exceptionFactory != null && _exceptionFactory.GetInvocationList().Length > 1)
                    throw new InvalidOperationException("Multicast delegate for ExceptionFactory is unsupported.");
                return _exceptionFactory;
            }
            set { _exceptionFactory = value; }
        }

        public Success AddLog(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            return AddLogWithHttpInfo(contentType, xProducts, body, contentEncoding, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp).Data;
        }

        public ApiResponse<Success> AddLogWithHttpInfo(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            var headers = Headers("AddLog", contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp);
            if (contentEncoding != null) headers.Add("Content-Encoding", Configuration.ApiClient.ParameterToString(contentEncoding));
            var response = Configuration.ApiClient.CallApi("/log", Method.POST, new List<KeyValuePair<string, string>>(), Configuration.ApiClient.Serialize(body, contentType), headers, new Dictionary<string, string>(), contentType);
            return ToSuccess("AddLog", response);
        }

        public Success Report(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            return ReportWithHttpInfo(contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp).Data;
        }

        public ApiResponse<Success> ReportWithHttpInfo(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            var headers = Headers("Report", contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp);
            var response = Configuration.ApiClient.CallApi("/report", Method.POST, new List<KeyValuePair<string, string>>(), Configuration.ApiClient.Serialize(body, contentType), headers, new Dictionary<string, string>(), contentType);
            return ToSuccess("Report", response);
        }

        public async Task<Success> AddLogAsync(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            return (await AddLogAsyncWithHttpInfo(contentType, xProducts, body, contentEncoding, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp)).Data;
        }

        public async Task<ApiResponse<Success>> AddLogAsyncWithHttpInfo(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            var headers = Headers("AddLog", contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp);
            if (contentEncoding != null) headers.Add("Content-Encoding", Configuration.ApiClient.ParameterToString(contentEncoding));
            var response = await Configuration.ApiClient.CallApiAsync("/log", Method.POST, new List<KeyValuePair<string, string>>(), Configuration.ApiClient.Serialize(body, contentType), headers, new Dictionary<string, string>(), contentType);
            return ToSuccess("AddLog", response);
        }

        public async Task<Success> ReportAsync(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            return (await ReportAsyncWithHttpInfo(contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp)).Data;
        }

        public async Task<ApiResponse<Success>> ReportAsyncWithHttpInfo(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null)
        {
            var headers = Headers("Report", contentType, xProducts, body, xVatCode, xTaxId, xLicense, tSIDInstallationCode, tSIDEnvironmentCode, tSIDCompanyCode, xOwner, xTenant, xSystemInstallation, xHostname, xLocalTimeStamp);
            var response = await Configuration.ApiClient.CallApiAsync("/report", Method.POST, new List<KeyValuePair<string, string>>(), Configuration.ApiClient.Serialize(body, contentType), headers, new Dictionary<string, string>(), contentType);
            return ToSuccess("Report", response);
        }

        /// <summary>
        /// Checks the required parameters and collects the header parameters that are set.
        /// </summary>
        private Dictionary<string, string> Headers(string operation, string contentType, string xProducts, object body, string xVatCode, string xTaxId, string xLicense, string tSIDInstallationCode, string tSIDEnvironmentCode, string tSIDCompanyCode, string xOwner, string xTenant, string xSystemInstallation, string xHostname, DateTime? xLocalTimeStamp)
        {
            if (contentType == null)
                throw new ApiException(400, "Missing required parameter 'contentType' when calling SubmitApi->" + operation);
            if (xProducts == null)
                throw new ApiException(400, "Missing required parameter 'xProducts' when calling SubmitApi->" + operation);
            if (body == null)
                throw new ApiException(400, "Missing required parameter 'body' when calling SubmitApi->" + operation);

            var client = Configuration.ApiClient;
            var headers = new Dictionary<string, string>();
            headers.Add("Accept", "application/json, application/xml");
            headers.Add("X-Products", client.ParameterToString(xProducts));
            if (xVatCode != null) headers.Add("X-VAT-Code", client.ParameterToString(xVatCode));
            if (xTaxId != null) headers.Add("X-Tax-Id", client.ParameterToString(xTaxId));
            if (xLicense != null) headers.Add("X-License", client.ParameterToString(xLicense));
            if (tSIDInstallationCode != null) headers.Add("TSID-Installation-Code", client.ParameterToString(tSIDInstallationCode));
            if (tSIDEnvironmentCode != null) headers.Add("TSID-Environment-Code", client.ParameterToString(tSIDEnvironmentCode));
            if (tSIDCompanyCode != null) headers.Add("TSID-Company-Code", client.ParameterToString(tSIDCompanyCode));
            if (xOwner != null) headers.Add("X-Owner", client.ParameterToString(xOwner));
            if (xTenant != null) headers.Add("X-Tenant", client.ParameterToString(xTenant));
            if (xSystemInstallation != null) headers.Add("X-System-Installation", client.ParameterToString(xSystemInstallation));
            if (xHostname != null) headers.Add("X-Hostname", client.ParameterToString(xHostname));
            if (xLocalTimeStamp != null) headers.Add("X-Local-TimeStamp", client.ParameterToString(xLocalTimeStamp.Value));
            return headers;
        }

        private ApiResponse<Success> ToSuccess(string operation, IRestResponse response)
        {
            int statusCode = (int)response.StatusCode;

            if (ExceptionFactory != null)
            {
                Exception exception = ExceptionFactory(operation, response);
                if (exception != null) throw exception;
            }

            return new ApiResponse<Success>(statusCode,
                ApiClient.HeadersOf(response),
                (Success)Configuration.ApiClient.Deserialize(response, typeof(Success)));
        }
    }
}
