/*
 * Builds the Swagger metadata for AgenteMGDTO. After the base step of OnModelCreated runs, the
 * method fetches the model for the DTO from the catalog and sets the description of its Guid
 * property.
 */
using System.Linq;
using Nancy.Swagger;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
    using SolraDex.AlyCE.Services.Controllers.Metadata;
    using WebApi.Shared;
    using Nancy.Swagger.Services;

    public class AgenteMGMetadataController : V1MetadataController<AgenteMGDTO>
    {
        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            // identificativo agente
            var model = ModelCatalog.GetModelForType<AgenteMGDTO>();
            // Single throws unless exactly one property is named "Guid", matched by an ordinal,
            // case-sensitive compare.
            var p_guid = model.Properties.Single(p => string.Equals("Guid", p.Name));
            p_guid.Description = "Identificativo univoco, in sola lettura, usato per la relazione verso attributi estesi, stati e KNOS";
        }

        /// <summary>
        /// Passes the base a new AgenteMGController built with true, together with the two Swagger
        /// catalogs and the connection string searcher.
        /// </summary>
        public AgenteMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new AgenteMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
