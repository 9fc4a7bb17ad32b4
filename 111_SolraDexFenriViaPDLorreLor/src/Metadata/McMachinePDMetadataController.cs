/*
 * Exposes metadata for McMachinePDDTO by deriving from V1MetadataController closed over that DTO;
 * the class declares nothing else, so all behavior is inherited.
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
    /// Controller di accesso ai metadati dell'entità McMachinePD
    /// </summary>
    public class McMachinePDMetadataController : V1MetadataController<McMachinePDDTO>
    {
        /// <summary>
        /// Builds a fresh McMachinePDController with argument true for every instance and passes
        /// it, plus the injected model catalog, tag catalog and searcher, to the base constructor.
        /// </summary>
        public McMachinePDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new McMachinePDController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
