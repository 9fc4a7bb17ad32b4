/*
 * Serves metadata for McDepartmentPDDTO by closing the generic V1MetadataController over that DTO;
 * it adds no members of its own, so all behavior is inherited.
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
    /// Controller di accesso ai metadati dell'entità McDepartmentPD
    /// </summary>
    public class McDepartmentPDMetadataController : V1MetadataController<McDepartmentPDDTO>
    {
        /// <summary>
        /// A new McDepartmentPDController, built with argument true, is created per instance and
        /// handed to the base together with the injected model catalog, tag catalog and searcher.
        /// </summary>
        public McDepartmentPDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new McDepartmentPDController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
