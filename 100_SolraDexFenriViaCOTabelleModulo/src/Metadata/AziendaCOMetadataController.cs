/*
 * Adds the Swagger description of the GetByIdPolyedro operation to the metadata of the AziendaCO
 * controller. The constructor hands the base class a new AziendaCOController, and the cast in
 * OnRoutingDescriptionsCreated relies on that to read the operation id. That override first lets
 * the base build its descriptions and then registers one more, keyed by the operation id.
 */
using System;
using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using WebApi.Shared;
using WebApi.Shared.Permitting;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.FenriVia.CO_TabelleModulo.Controllers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
    /// <summary>
    /// Descrive il controller <see cref="AziendaCOController"/>.
    /// </summary>
    public class AziendaCOMetadataController : V1MetadataController<AziendaCODTO>
    {
        /// <summary>
        /// Personalizza il comportamento della descrizione di controller
        /// </summary>
        protected override void OnRoutingDescriptionsCreated()
        {
            // This runs first so that the standard descriptions exist; the entry set below is
            // applied after them and wins if the base used the same key.
            base.OnRoutingDescriptionsCreated();

            var controller = (AziendaCOController)Controller;
            // The lambda runs only when the route is described, not here. The id is documented as
            // an integer, matching the int parse in AziendaCOManager.GetByIdPolyedro. The _op
            // parameter is required, and the operation id is its only allowed value. Responses 400
            // and 404 are documented for a non-integer id and for no match.
            Describe[controller.GetByIdPolyedroOpId] = (RouteDescription route) =>
                route.AsSwagger(_ => _.Operation(op => op
                             .DefaultText(true)
                             .OperationId(controller.GetByIdPolyedroOpId)
                             .Tag(Tag.Name)
                             .Summary("GetByIdPolyedro")
                             .Description("Recupera l'azienda associata all'id azienda polyedro specificato")
                             .Parameters(new Parameter
                             {
                                 In = ParameterIn.Path,
                                 Name = "id",
                                 Description = "L'id azienda polyedro da recuperare",
                                 Required = true,
                                 Type = Primitive.FromType(typeof(int)).Type
                             },
                             new Parameter
                             {
                                 In = ParameterIn.Query,
                                 Name = "_op",
                                 Description = $"Da valorizzare obbligatoriamente a '{controller.GetByIdPolyedroOpId}' per attivare la funzionalità di recupero dell'id azienda polyedro",
                                 Required = true,
                                 Type = Primitive.FromType(typeof(string)).Type,
                                 Enum = new[] { controller.GetByIdPolyedroOpId }
                             })
                             .Response(200, r => r.Schema<AziendaCODTO>().Description("L'azienda alyante associata all'id azienda polyedro specificato"))
                             .Response(400, r => r.Description("Se l'id azienda polyedro non è un valore intero valido"))
                             .Response(404, r => r.Description("Se non esiste una azienda alyante associata all'id azienda polyedro specificato"))
                             ));
        }

        /// <summary>
        /// Creates its own AziendaCOController with the argument true and gives it to the base,
        /// together with the Swagger catalogs and the connection string searcher.
        /// </summary>
        public AziendaCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog,
                                           IConnectionStringSearcher searcher)
            : base(new AziendaCOController(true), modelCatalog, tagCatalog, searcher)
        { }
    }
}
