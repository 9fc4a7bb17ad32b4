/*
 * Documents in Swagger the stock recalculation operation for GiacenzaMGDTO. OnModelCreated
 * registers RicalcoloGiacenzaParams in the model catalog with a description; this is the type the
 * body parameter names later. OnRoutingDescriptionsCreated keeps the base route descriptions and
 * then adds one under "ricalcologiacenza". That description covers the required _op query
 * parameter, the JSON body, a 200 response typed as GiacenzaMGDTO, and a 400 response for business
 * validation messages. The constructor wires a new controller with the catalogs and the searcher.
 */
using System;
using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    public class GiacenzaMGMetadataController : V1MetadataController<GiacenzaMGDTO>
    {
        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            // Registers the parameter type as a model of its own, in addition to the DTO model the
            // base creates.
            var model = ModelCatalog.AddModel<RicalcoloGiacenzaParams>();
            model.Description = "Parametri per il ricalcolo delle giacenze";
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The route key, the operation id and the only allowed _op value are all the literal
            // "ricalcologiacenza". Renaming one without the others leaves the document
            // inconsistent.
            Describe["ricalcologiacenza"] = (RouteDescription b) =>
                b.AsSwagger(@with =>
                    @with.Operation(op =>
                    {
                        // Files the operation under the controller's own Tag name, so it is listed
                        // with the other operations on that tag.
                        var operation = op.OperationId("ricalcologiacenza").Tag(Tag.Name)
                            .Summary("Ricalcola le giacenze in base ai parametri richiesti")
                            .Description("Ricalcola le giacenze in base ai parametri passati nella richiesta.");

                        // _op is a required string query parameter whose enum has one value, for
                        // example ?_op=ricalcologiacenza. Any other value falls outside the
                        // documented enum.
                        operation.Parameter(new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "_op",
                            Description =
                                "Da valorizzare obbligatoriamente a 'ricalcologiacenza' per attivare la funzionalità di ricalcolo giacenze",
                            Required = true,
                            Type = Primitive.FromType(typeof (string)).Type,
                            Enum = new[] { "ricalcologiacenza" }
                        })
                        .BodyParameter(by => by.Name("body").Schema<RicalcoloGiacenzaParams>()
                            .Description("Oggetto che contiene tutti i parametri che possono interessare il ricalcolo giacenze"))
                        .Response(200, r =>
                            r.Description("Se il ricalcolo giacenze è stato effettuato correttamente")
                            .Schema<GiacenzaMGDTO>())
                        .Response(400, r =>
                            r.Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                    }));
        }

        /// <summary>
        /// Passes the base a new GiacenzaMGController built with true, together with the Swagger
        /// model and tag catalogs and the connection string searcher.
        /// </summary>
        public GiacenzaMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new GiacenzaMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
