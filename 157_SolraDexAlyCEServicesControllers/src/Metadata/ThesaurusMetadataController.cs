/*
 * Fills in the Swagger documentation for the thesaurus endpoint through the same three base-class
 * hooks. They cover the tag text, the ThesaurusDTO model together with the nested ThesaurusDataDTO
 * model, and the GET operation with its required id query parameter. Each hook runs its base
 * implementation before annotating. The documented type of the Data property is replaced with a
 * list of KeyValuePairItem, so the schema shows key/value pairs.
 */
using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Managers;
using WebApi.Shared;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{
    /// <summary>
    /// Swagger documentation module for the thesaurus resource; the wrapped controller is built
    /// with routing disabled and only supplies operation names here.
    /// </summary>
    public class ThesaurusMetadataController : V1MetadataController<ThesaurusDTO>
    {
        /// <summary>
        /// Wraps a ThesaurusController created with argument true; the routing hook casts
        /// Controller back to this type.
        /// </summary>
        public ThesaurusMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new ThesaurusController(true), modelCatalog, tagCatalog, searcher)
        { }

        protected override void OnTagCreated()
        {
            base.OnTagCreated();

            //
            // Specifica la documentazione del tag
            //
            Tag.Description = "risorse localizzate nel thesaurus";
        }

        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            //
            // Specifica la documentazione del model principale
            //
            Model.Description = "Le risorse localizzate nel thesaurus per l'IdVoceTS specificato";
            // Single throws InvalidOperationException if the DTO lacks this property name or has
            // it more than once; the comparison is ordinal and case-sensitive.
            Model.Properties.Single(p => string.Equals("Language", p.Name)).Description = "La lingua in cui sono ritornate le risorse localizzate nel thesaurus";
            Model.Properties.Single(p => string.Equals("Items", p.Name)).Description = "Le risorse localizzate recuperate dal thesaurus, divise per IdVoceTS";

            //
            // Loads extra mode(s)
            //
            var model = ModelCatalog.AddModel<ThesaurusDataDTO>();

            // AddModel registers ThesaurusDataDTO in the shared catalog and returns its model so
            // it can be described here.
            model.Description = "Le risorse localizzate nel thesaurus per l'IdVoceTS specificato";
            model.Properties.Single(p => string.Equals("IdVoceTS", p.Name)).Description = "L'IdVoceTS associato alle risorse localizzate nel thesaurus";

            // The property is kept in a variable because both its Type and its Description are
            // set.
            var data = model.Properties.Single(p => string.Equals("Data", p.Name));
            // This changes only the type recorded in the Swagger model, as a sequence of Key/Value
            // string pairs. The C# type of the DTO property is not altered.
            data.Type = typeof(IEnumerable<KeyValuePairItem>);
            data.Description = "La lista risorse localizzate recuperate dal thesaurus, organizzate per chiave/valore";
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The cast is needed to reach GetOp and throws InvalidCastException if Controller is
            // not a ThesaurusController.
            var controller = (ThesaurusController)Controller;

            Describe[controller.GetOp] = (RouteDescription b) => b.AsSwagger(
                with => with.Operation(
                    op =>
                    {
                        // Documents one required query parameter, id, and two responses: 200 with
                        // the ThesaurusDTO schema, and 400 for a missing or invalid id. Unlike the
                        // resource-metadata operation, no 404 response is declared.
                        op.DefaultDTO(true)
                            .OperationId(controller.GetOp)
                            .Tag(Tag.Name)
                            .Summary("Get risorse localizzate nel thesaurus")
                            .Description("Recupera le risorse localizzate nel thesaurus per gli IdVoceTS specificati")
                            .Parameters(
                                new Parameter
                                {
                                    In = ParameterIn.Query,
                                    Name = "id",
                                    Description = "Uno o più IdVociTS - separati da virgola ',' - di cui recuperare le risorse localizzate",
                                    Required = true,
                                    Type = Primitive.FromType(typeof(long)).Type,
                                }
                            )
                            .Response(200, r => r.Schema<ThesaurusDTO>().Description("Le risorse localizzate nel thesaurus per gli IdVoceTS specificati"))
                            .Response(400, r => r.Description("Se il parametro 'id' specificato non è stato specificato, oppure contiene valori non validi"))
                        ;
                    }
                )
            );
        }
    }
}
