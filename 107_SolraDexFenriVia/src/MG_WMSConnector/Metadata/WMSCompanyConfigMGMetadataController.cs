/*
 * Provides Swagger metadata for WMSCompanyConfigMGDTO. It passes the base a
 * WMSCompanyConfigMGController built with disableRoutingConfiguration set to true, together with
 * the injected model catalog, tag catalog and connection-string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using WebApi.Shared;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.MG_WMSConnector.Controllers;
using SolraDex.FenriVia.MG_WMSConnector.DTO;

namespace SolraDex.FenriVia.MG_WMSConnector.Metadata
{
	public class WMSCompanyConfigMGMetadataController : V1MetadataController<WMSCompanyConfigMGDTO>
	{
		#region Constructors

		public WMSCompanyConfigMGMetadataController(ISwaggerModelCatalog modelCatalog,
			ISwaggerTagCatalog tagCatalog,
			IConnectionStringSearcher searcher)
			: base(new WMSCompanyConfigMGController(disableRoutingConfiguration: true), modelCatalog, tagCatalog, searcher)
		{
		}

		#endregion
	}
}
