using System;
using Nancy.Swagger;
using Nancy.Swagger.Modules;
using Nancy.Swagger.Services;
using RouteDescription = Nancy.Routing.RouteDescription;

namespace SolraDex.FenriVia.MG_Documenti.Metadata
{
    /// <inheritdoc />
    public class ApproveMetadataController : SwaggerMetadataModule
    {
        /// <inheritdoc />
        public ApproveMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog) : base(modelCatalog, tagCatalog)
        {

            // The same name serves as both the Swagger tag and the tag reference on the operation,
            // so it is defined once.
            var resourceName = @"Approve";
            var tag = new Swagger.ObjectModel.Tag
            {
                Name = resourceName,
                Description = @"Servizi specifici applicazione mobile APProvo"
            };

            tagCatalog.AddTag(tag);

            // Describes the licence check for the mobile app. The operation is selected by the _op
            // query value rather than by its own path, and it answers 200 for a valid licence and
            // 403 otherwise.
            Describe["checkLicense"] = (RouteDescription description) =>
                description.AsSwagger(with =>
                    with.Operation(op => op
                        .OperationId("checkLicense")
                        .Tags(new[] { resourceName })
                        .Summary("Controllo licenza APProvo")
                        .Description("Verifica l'esistenza e la validità della licenza APProvo Enterprise o APProvo Start.")
                        .ConsumeMimeTypes(new[] { "text/plain" })
                        .ProduceMimeTypes(new[] { "text/plain" })

                        .Parameters(new[]
                        {
                            new Swagger.ObjectModel.Parameter()
                            {
                                // The enum allows only "checkLicense", so clients generated from
                                // the document send exactly the value the route expects.
                                In = Swagger.ObjectModel.ParameterIn.Query,
                                Name = "_op",
                                Description = $@"Da valorizzare obbligatoriamente a '{"checkLicense"}'",
                                Required = true,
                                Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type,
                                Enum = new[] { "checkLicense" }
                            }
                        })

                        .Response(200, r => r
                            .Description("Licenza valida"))
                        .Response(403, r => r
                            .Description("Licenza non presente o non valida"))));
        }
    }
}
