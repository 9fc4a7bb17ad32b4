/*
 * Provides metadata for McItemPDDTO by specializing the generic V1MetadataController; no members
 * are declared here, so the base class supplies every behavior.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.AlyCE.Services.Controllers.ReferenceResolver;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.Controllers;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.PD_LorreLor.Metadata
{
    /// <summary>
    /// Controller di accesso ai metadati dell'entità McItemPD
    /// </summary>
    public class McItemPDMetadataController : V1MetadataController<McItemPDDTO>
    {
        /// <summary>
        /// Each instance creates its own McItemPDController with argument true and forwards it,
        /// with the injected Swagger catalogs and connection string searcher, to the base.
        /// </summary>
        public McItemPDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new McItemPDController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
