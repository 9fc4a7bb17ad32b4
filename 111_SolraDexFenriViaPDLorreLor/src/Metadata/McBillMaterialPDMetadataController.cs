/*
 * Exposes metadata for McBillMaterialPDDTO through the generic V1MetadataController base; the
 * class declares nothing else, so every behavior comes from that base.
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
    /// Controller de accesso ai metadati dell'entità McBillMaterialPD
    /// </summary>
    public class McBillMaterialPDMetadataController : V1MetadataController<McBillMaterialPDDTO>
    {
        /// <summary>
        /// Each instance builds its own McBillMaterialPDController with argument true and passes
        /// it, along with the injected Swagger catalogs and connection string searcher, to the base
        /// constructor.
        /// </summary>
        public McBillMaterialPDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new McBillMaterialPDController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
