using System;
using RestSharp;
using SolraDex.Alyante.GDPR.IO.Swagger.Client;
using SolraDex.Alyante.GDPR.IO.Swagger.Model;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Api
{
    /// <summary>
    /// Represents a collection of functions to interact with the API endpoints
    /// </summary>
    public interface ISubmitApi : IApiAccessor
    {
        #region Synchronous Operations
        /// <summary>
        /// Add log
        /// </summary>
        /// <remarks>
        /// Add a log containing personal data to the log file
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="contentEncoding"> (optional, default to null)</param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Success</returns>
        Success AddLog(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);

        /// <summary>
        /// Add log
        /// </summary>
        /// <remarks>
        /// Add a log containing personal data to the log file
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="contentEncoding"> (optional, default to null)</param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>ApiResponse of Success</returns>
        ApiResponse<Success> AddLogWithHttpInfo(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);
        /// <summary>
        /// Report alert document
        /// </summary>
        /// <remarks>
        /// To report an out of time dispacth event
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Success</returns>
        Success Report(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);

        /// <summary>
        /// Report alert document
        /// </summary>
        /// <remarks>
        /// To report an out of time dispacth event
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>ApiResponse of Success</returns>
        ApiResponse<Success> ReportWithHttpInfo(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);
        #endregion Synchronous Operations
        #region Asynchronous Operations
        /// <summary>
        /// Add log
        /// </summary>
        /// <remarks>
        /// Add a log containing personal data to the log file
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="contentEncoding"> (optional, default to null)</param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Task of Success</returns>
        System.Threading.Tasks.Task<Success> AddLogAsync(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);

        /// <summary>
        /// Add log
        /// </summary>
        /// <remarks>
        /// Add a log containing personal data to the log file
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="contentEncoding"> (optional, default to null)</param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Task of ApiResponse (Success)</returns>
        System.Threading.Tasks.Task<ApiResponse<Success>> AddLogAsyncWithHttpInfo(string contentType, string xProducts, LogPrivacy body, string contentEncoding = null, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);
        /// <summary>
        /// Report alert document
        /// </summary>
        /// <remarks>
        /// To report an out of time dispacth event
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Task of Success</returns>
        System.Threading.Tasks.Task<Success> ReportAsync(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);

        /// <summary>
        /// Report alert document
        /// </summary>
        /// <remarks>
        /// To report an out of time dispacth event
        /// </remarks>
        /// <exception cref="SolraDex.Alyante.GDPR.IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="contentType"></param>
        /// <param name="xProducts"></param>
        /// <param name="body"></param>
        /// <param name="xVatCode"> (optional, default to null)</param>
        /// <param name="xTaxId"> (optional, default to null)</param>
        /// <param name="xLicense"> (optional, default to null)</param>
        /// <param name="tSIDInstallationCode"> (optional, default to null)</param>
        /// <param name="tSIDEnvironmentCode"> (optional, default to null)</param>
        /// <param name="tSIDCompanyCode"> (optional, default to null)</param>
        /// <param name="xOwner"> (optional, default to null)</param>
        /// <param name="xTenant"> (optional, default to null)</param>
        /// <param name="xSystemInstallation"> (optional, default to null)</param>
        /// <param name="xHostname"> (optional, default to null)</param>
        /// <param name="xLocalTimeStamp"> (optional, default to null)</param>
        /// <returns>Task of ApiResponse (Success)</returns>
        System.Threading.Tasks.Task<ApiResponse<Success>> ReportAsyncWithHttpInfo(string contentType, string xProducts, LogAlert body, string xVatCode = null, string xTaxId = null, string xLicense = null, string tSIDInstallationCode = null, string tSIDEnvironmentCode = null, string tSIDCompanyCode = null, string xOwner = null, string xTenant = null, string xSystemInstallation = null, string xHostname = null, DateTime? xLocalTimeStamp = null);
        #endregion Asynchronous Operations
    }
}
