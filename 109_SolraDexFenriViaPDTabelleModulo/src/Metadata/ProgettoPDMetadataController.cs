/*
 * Builds Swagger metadata for ProgettoPDDTO. It passes the base class a new ProgettoPDController
 * created with disableRoutingConfiguration set to true, plus the model catalog, tag catalog and
 * connection string searcher unchanged.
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
    #region PROGETTOPD
    public class ProgettoPDMetadataController : V1MetadataController<ProgettoPDDTO> 
    {
        public ProgettoPDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) 
            : base(new Controllers.ProgettoPDController(true), modelCatalog,  tagCatalog, searcher)
        {
        }
    }
    #endregion
}
