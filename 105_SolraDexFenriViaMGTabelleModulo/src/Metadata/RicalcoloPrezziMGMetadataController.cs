/*
 * Documents in Swagger the price recalculation operation for RicalcoloPrezziMGDTO. OnModelCreated
 * first runs the base step, then adds RicalcoloPrezziParams to the model catalog with its own
 * description; this is the type the body parameter later names as its schema.
 * OnRoutingDescriptionsCreated keeps the base route descriptions and adds one under the
 * "ricalcoloprezzi" key. It declares a required _op query parameter, a JSON body of
 * RicalcoloPrezziParams, a 200 response typed as RicalcoloPrezziMGDTO, and a 400 response carrying
 * validation messages. The constructor hands a new RicalcoloPrezziMGController to the base along
 * with the catalogs and searcher.
 */
using Nancy.Routing;
using Nancy.Swagger;

namespace SolraDex.FenriVia.MG_TabelleModulo.Metadata
{
    using Swagger.ObjectModel;
    using Swagger.ObjectModel.Builders;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.FenriVia.MG_TabelleModulo.Controllers;
    using SolraDex.AlyCE.Services.Controllers.Metadata;
    using WebApi.Shared;
    using Nancy.Swagger.Services;

    public class RicalcoloPrezziMGMetadataController : V1MetadataController<RicalcoloPrezziMGDTO>
    {
        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            // aggiunta dei parametri relativi alla fase di ricalcolo prezzi
            var model = ModelCatalog.AddModel<RicalcoloPrezziParams>();
            // This description labels the parameter model; it is separate from the operation's own
            // summary and description.
            model.Description = "Parametri per il ricalcolo dei prezzi";
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            // The base descriptions are built first, so the entry added below is in addition to
            // the inherited routes.
            base.OnRoutingDescriptionsCreated();

            // inserisco la descrizione del nuovo uri di ricalcolo prezzi
            this.Describe["ricalcoloprezzi"] = b =>
                b.AsSwagger(@with =>
                    @with.Operation(op =>
                    {
                        // The route key, operation id and _op enum value all use the literal
                        // "ricalcoloprezzi" and must change together. The description text warns
                        // callers that customizations implementing ICLSMG_LEGGOPRE are ignored.
                        var operation = op.OperationId("ricalcoloprezzi").Tag(Tag.Name)
                            .Summary("Ricalcola i prezzi in base ai parametri richiesti")
                            .Description("Ricalcola i prezzi in base ai parametri passati nella richiesta. Attenzione questo servizio ignora tutte le personalizzazioni che implementano l'interfaccia ICLSMG_LEGGOPRE!");

                        // _op is documented as a required string with a single allowed value. For
                        // example, ?_op=ricalcoloprezzi matches, while any other value is outside
                        // the enum.
                        operation.Parameter(new Parameter
                        {
                            In = ParameterIn.Query,
                            Name = "_op",
                            Description =
                                "Da valorizzare obbligatoriamente a 'ricalcoloprezzi' per attivare la funzionalità di ricalcolo prezzi",
                            Required = true,
                            Type = Primitive.FromType(typeof(string)).Type,
                            Enum = new[] { "ricalcoloprezzi" }
                        })
                        .BodyParameter(by => by.Name("body").Schema<RicalcoloPrezziParams>()
                            .Description("Oggetto che contiene tutti i parametri che possono interessati al ricalcolo prezzi"))
                        .Response(200, r =>
                            r.Description("Se il ricalcolo prezzi è stato effettuato correttamente")
                            .Schema<RicalcoloPrezziMGDTO>())
                        .Response(400, r =>
                            r.Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                    }));
        }

        /// <summary>
        /// Passes the base a new RicalcoloPrezziMGController built with true, together with the
        /// Swagger model and tag catalogs and the connection string searcher.
        /// </summary>
        public RicalcoloPrezziMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new RicalcoloPrezziMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
