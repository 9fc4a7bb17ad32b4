/*
 * Builds Swagger metadata for NodoPDDTO from a NodoController created with true. That instance
 * returns before it registers its nested ProgettoPD route, and the catalogs and searcher pass
 * straight to the base.
 */
using SolraDex.AlyCE.Services.Common.Metadata;
using SolraDex.AlyCE.Services.Controllers.Annotations;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.Alyante.PD_TabelleModulo;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;
using Nancy.Swagger.Services;
using Nancy.Swagger;
using WebApi.Shared;

namespace SolraDex.FenriVia.PD_TabelleModulo.Metadata 
{
    #region NODOPD
    public class NodoMetadataController : V1MetadataController<NodoPDDTO> 
    {
        public NodoMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) 
            : base(new Controllers.NodoController(true), modelCatalog,  tagCatalog, searcher)
        {
        }
    }
    #endregion
}
