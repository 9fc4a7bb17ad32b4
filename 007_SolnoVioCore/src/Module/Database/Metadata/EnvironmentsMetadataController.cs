/*
 * Swagger metadata module for the "Environments" resource. At construction it adds the tag and the
 * AuthEnv model to the shared catalogs. It then fills Describe with three operations: lookup by
 * id, lookup by key, and list. Nancy.Metadata matches each Describe key against a route name, so a
 * key only takes effect when a route carries exactly that name. Every operation declares JSON and
 * XML for both request and response.
 */
using Nancy.Swagger;
using Nancy.Swagger.Modules;
using Nancy.Swagger.Services;
using System.Collections.Generic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Module.Database.Metadata
{
    public class EnvironmentsMetadataController : SwaggerMetadataModule
    {
        public EnvironmentsMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog)
            : base(modelCatalog, tagCatalog)
        {
            const string resourceName = "Environments";
            var tag = new Swagger.ObjectModel.Tag { Name = resourceName, Description = "Ambienti di esecuzione delle operazioni" };
            tagCatalog.AddTag(tag);
            // Also sets the model's description, which shows on the AuthEnv schema in the
            // generated document.
            modelCatalog.AddModel<AuthEnv>().Description = "Ambiente di esecuzione delle operazioni";

            // The id path parameter is declared as an integer; 403 and 404 are documented besides
            // 200.
            Describe["Environments_GetById"] = description => description.AsSwagger(with =>
                with.Operation(op => {
                    op.OperationId("Environments_GetById").Tags(resourceName).Summary("Get ambiente per id").Description("Recupera l'ambiente identificato dallo specifico id").ConsumeMimeTypes("application/json", "application/xml").ProduceMimeTypes("application/json", "application/xml")
                      .Parameters(new[] { new Swagger.ObjectModel.Parameter { Name = "id", In = Swagger.ObjectModel.ParameterIn.Path, Description = "Id ambiente", Required = true, Type = Swagger.ObjectModel.Primitive.FromType(typeof(int)).Type } })
                      .Response(200, r => r.Schema<AuthEnv>().Description("L'ambiente identificato dallo specifico id"))
                      .Response(403, r => r.Description("Se l'utente non ha i necessari privilegi di accesso"))
                      .Response(404, r => r.Description("Se l'id specificato non è stato trovato"))
                      ;
                }));
            // The key and the OperationId both use the spelling "Environments_GetByLey", and a
            // route must carry exactly this name for the description to attach. The key is taken
            // from the env path parameter, as a string.
            Describe["Environments_GetByLey"] = description => description.AsSwagger(with =>
                with.Operation(op => {
                    op.OperationId("Environments_GetByLey").Tags(resourceName).Summary("Get ambiente per chiave").Description("Recupera l'ambiente identificato dalla specifica chiave").ConsumeMimeTypes("application/json", "application/xml").ProduceMimeTypes("application/json", "application/xml")
                      .Parameters(new[] { new Swagger.ObjectModel.Parameter { Name = "env", In = Swagger.ObjectModel.ParameterIn.Path, Description = "Chiave ambiente", Required = true, Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type } })
                      .Response(200, r => r.Schema<AuthEnv>().Description("L'ambiente identificato dalla specifica chiave"))
                      .Response(403, r => r.Description("Se l'utente non ha i necessari privilegi di accesso"))
                      .Response(404, r => r.Description("Se la chiave specificata non è stato trovata"))
                      ;
                }));
            // The optional q query parameter allows only "all", which per its description also
            // returns non-production environments. The 200 schema is AuthEnv with multi collection
            // format, and unlike the lookups no 404 is declared.
            Describe["Environments_List"] = description => description.AsSwagger(with =>
                with.Operation(op => {
                    op.OperationId("Environments_List").Tags(resourceName).Summary("List ambienti").Description("Recupera tutti gli ambienti disponibili").ConsumeMimeTypes("application/json", "application/xml").ProduceMimeTypes("application/json", "application/xml")
                      .Parameters(new[] { new Swagger.ObjectModel.Parameter { Name = "q", In = Swagger.ObjectModel.ParameterIn.Query, Description = "Filtro opzionale: se specificato 'q=all' vengono recuperati anche gli ambienti NON di produzione", Required = false, Type = Swagger.ObjectModel.Primitive.FromType(typeof(string)).Type, Enum = new [] { "all" } } })
                      .Response(200, r => r.Schema<AuthEnv>(a => a.CollectionFormat(Swagger.ObjectModel.CollectionFormats.Multi)).Description("La lista degli ambienti disponibili"))
                      .Response(403, r => r.Description("Se l'utente non ha i necessari privilegi di accesso"))
                      ;
                }));
        }
    }
}
