/*
 * Publishes Swagger metadata for CondizionePagamentoCODTO by passing a newly built
 * CondizionePagamentoCOController, created with the flag true, to the generic V1MetadataController
 * base.
 */
using Nancy.Swagger;
using Nancy.Swagger.Annotations;
using Nancy.Swagger.Attributes;
using Nancy.Swagger.Modules;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using System.Web;

using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.CO_TabelleModulo.Controllers;
using WebApi.Shared;

namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
    public class CondizionePagamentoCOMetadataController : V1MetadataController<CondizionePagamentoCODTO>
    {
        /// <summary>
        /// The two catalogs and the searcher come from the caller and go to the base unchanged; the
        /// constructor body adds nothing.
        /// </summary>
        public CondizionePagamentoCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) :
           base(new CondizionePagamentoCOController(true), modelCatalog, tagCatalog, searcher)
        {
        }

      
    }
}
