/*
 * Builds Swagger metadata for TipoProgettoPDDTO. It gives the base class a new
 * TipoProgettoPDController constructed with disableRoutingConfiguration true, along with the model
 * and tag catalogs and the connection string searcher it received.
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
    #region TIPOPROGETTOPD
    public class TipoProgettoPDMetadataController : V1MetadataController<TipoProgettoPDDTO> 
    {
        public TipoProgettoPDMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) 
            : base(new Controllers.TipoProgettoPDController(true), modelCatalog,  tagCatalog, searcher)
        {
        }
    }
    #endregion
}
