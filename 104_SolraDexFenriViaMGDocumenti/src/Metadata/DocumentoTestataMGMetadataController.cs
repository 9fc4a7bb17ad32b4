using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel.Builders;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Controllers.Metadata;
using SolraDex.AlyCE.Services.Managers.Extensions;
using SolraDex.FenriVia.MG_Documenti.Controllers;
using SolraDex.FenriVia.MG_Documenti.DTO;
using WebApi.Shared;

namespace SolraDex.FenriVia.MG_Documenti.Metadata
{
    /// <inheritdoc />
    public class DocumentoTestataMGMetadataController : V1MetadataController<DocumentoTestataMGDTO>
    {
        /// <inheritdoc />
        protected override void OnTagCreated()
        {
            // The base creates the tag, and only its description is replaced afterwards.
            base.OnTagCreated();

            Tag.Description = "Gestione documenti";
        }

        /// <inheritdoc />
        protected override void OnRoutingDescriptionsCreated()
        {
            // The base routes are described first, and the approve and decline operations are
            // added on top of them.
            base.OnRoutingDescriptionsCreated();

            // The cast assumes the controller passed in the constructor, a
            // DocumentoTestataMGController. The operation ids come from it, so the documentation
            // stays aligned with the routes it serves.
            var controller = (DocumentoTestataMGController)Controller;

            // Approve and decline are documented with the same shape: the path id, a mandatory _op
            // value and an optional force list. The two blocks differ only in their names and
            // texts, so a change to one usually belongs in the other.
            Describe[controller.ApproveOpId] =
                p =>
                    p.AsSwagger(with =>
                        with.Operation(op => op
                            .DefaultText(true)
                            .OperationId(controller.ApproveOpId)
                            .Tag(Tag.Name)
                            .Summary("Approva documento")
                            .Description("Avanzamento di stato di un documento verso lo stato 'Approvato'")
                            .Parameters(new[]
                            {
                                new Swagger.ObjectModel.Parameter()
                                {
                                    // The path parameter is named "approveId" and must match the
                                    // placeholder in the route template.
                                    In = Swagger.ObjectModel.ParameterIn.Path,
                                    Name = $"{"approve"}Id",
                                    Description = @"L'id del documento da approvare",
                                    Required = true,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type
                                },
                                new Swagger.ObjectModel.Parameter()
                                {
                                    In = Swagger.ObjectModel.ParameterIn.Query,
                                    Name = "_op",
                                    Description = $@"Da valorizzare obbligatoriamente a '{"approve"}' per attivare la funzionalità di approvazione documento",
                                    Required = true,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type,
                                    Enum = new[] { "approve" }
                                },
                                new Swagger.ObjectModel.Parameter()
                                {
                                    In = Swagger.ObjectModel.ParameterIn.Query,
                                    Name = "force",
                                    Description = @"Il codice di errore (o i codici separati da ',') da ignorare nell'esecuzione della operazione",
                                    CollectionFormat = Swagger.ObjectModel.CollectionFormats.Csv,
                                    Required = false,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(int)).Type
                                }
                            })
                            .Response(200, r => r
                                .Description("Se l'approvazione è stata effettuata correttamente"))
                            .Response(400, r => r
                                .Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                            .Response(404, r => r
                                .Description("Se il documento da approvare on è stato trovato"))));

            // force takes integer error codes in CSV form, for example force=12,40, and lists the
            // validation errors to ignore. Without it, such errors are returned as a 400 carrying
            // their messages.
            Describe[controller.DeclineOpId] =
                p =>
                    p.AsSwagger(with =>
                       with.Operation(op => op
                            .DefaultText(true)
                            .OperationId(controller.DeclineOpId)
                            .Tag(Tag.Name)
                            .Summary("NON approvazione documento")
                             .Description("Avanzamento di stato di un documento verso lo stato 'NON approvato'")
                            .Parameters(new[]
                            {
                                new Swagger.ObjectModel.Parameter()
                                {
                                    // The path parameter is named "declineId" and must match the
                                    // placeholder in the route template.
                                    In = Swagger.ObjectModel.ParameterIn.Path,
                                    Name = $"{"decline"}Id",
                                    Description = @"L'id del documento da NON approvare",
                                    Required = true,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type
                                },
                                new Swagger.ObjectModel.Parameter()
                                {
                                    In = Swagger.ObjectModel.ParameterIn.Query,
                                    Name = "_op",
                                    Description = $@"Da valorizzare obbligatoriamente a '{"decline"}' per attivare la funzionalità di NON approvazione documento",
                                    Required = true,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type,
                                    Enum = new[] { "decline" }
                                },
                                new Swagger.ObjectModel.Parameter()
                                {
                                    In = Swagger.ObjectModel.ParameterIn.Query,
                                    Name = "force",
                                    Description = @"Il codice di errore (o i codici separati da ',') da ignorare nell'esecuzione della operazione",
                                    CollectionFormat = Swagger.ObjectModel.CollectionFormats.Csv,
                                    Required = false,
                                    Type = Swagger.ObjectModel.Primitive.FromType(typeof(int)).Type
                                }
                            })
                            .Response(200, r => r
                                .Description("Se la NON approvazione è stata effettuata correttamente"))
                            .Response(400, r => r
                                .Description("In caso di errori nelle logiche di business: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                            .Response(404, r => r
                                .Description("Se il documento da NON approvare on è stato trovato"))));
        }


        /// <inheritdoc />
        public DocumentoTestataMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher) : base(new DocumentoTestataMGController(true), modelCatalog, tagCatalog, searcher)
        {
        }
    }
}
