/*
 * Builds, entirely in the constructor, the Swagger documentation for four media operations that
 * share one Hypermedia tag. It registers the tag, then attaches one description per operation
 * name, each telling clients to select the operation through a required _op query value and
 * documenting 200, 403 and 404 responses. The two operations that return content also document an
 * optional Accept header and a FileResourceDTO schema. The constructor therefore ends by
 * registering that DTO in the model catalog and setting descriptions on its known properties.
 */
using Nancy.Routing;
using Nancy.Swagger;
using Nancy.Swagger.Annotations;
using Nancy.Swagger.Modules;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;
using System;
using System.Web;

namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
    /// <summary>
    /// Gets ModelCatalog and the Describe route-description table from SwaggerMetadataModule; the
    /// base constructor runs first, so both are ready for use in the body.
    /// </summary>
    public class HypermediaMetadataController : SwaggerMetadataModule
    {
        public HypermediaMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog) : base(modelCatalog, tagCatalog)
        {
            // One string is both the tag name and the Tags value of every operation below, so the
            // operations stay grouped under the tag that carries the Gestione media description.
            string resourceName = "Hypermedia";
            Tag tag = new Tag();
            tag.Name = resourceName;
            tag.Description = "Gestione media";
            // The tag's description appears in the generated document only because the tag is
            // added to the shared catalog; the operations refer to it by name alone.
            tagCatalog.AddTag(tag);

            // Describe entries are keyed by route name. The _op parameter declares an enum with
            // exactly one value, so a valid call carries ?_op=defaultpath. The 200 response is
            // plain text with no schema, matching text/plain as both the consumed and the produced
            // type.
            Describe["defaultpath"] = description => description.AsSwagger(
               with => with.Operation(
                  op => op.OperationId("defaultpath")
                     .Tags(resourceName)
                     .Summary("Path media di default")
                     .Description("Dato un id media, recupera il path del media di default.")
                     .ConsumeMimeTypes("text/plain")
                     .ProduceMimeTypes("text/plain")
                        .Parameters(new Parameter
                        {
                            Name = "_op",
                            Description = $"Da valorizzare obbligatoriamente a '{"defaultpath"}'",
                            Required = true,
                            In = Swagger.ObjectModel.ParameterIn.Query,
                            Type = Primitive.FromType(typeof(string)).Type,
                            Enum = new string[] { "defaultpath" }
                        }
                        )
                     .Response(
                        200,
                        r => r.Description("Path del media di default per l'id media dato")
                     )
                     .Response(
                        403,
                        r => r.Description("Se l'utente non ha i necessari privilegi di accesso")
                     )
                     .Response(
                        404,
                        r => r.Description("Se l'id specificato non è stato trovato")
                     )

               )
            );

            // Unlike defaultpath, no produced MIME type is declared. Per the Accept description,
            // application/json or application/xml yields a base64 FileResourceDTO, while omitting
            // the header yields raw binary, so the 200 schema documents only the base64 case.
            Describe["defaultmedia"] = description => description.AsSwagger(
               with => with.Operation(
                  op => op.OperationId("defaultmedia")
                     .Tags(resourceName)
                     .Summary("Media di default")
                     .Description("Dato un id media, recupera il relativo stream dati. In caso di ritorno con codifica base 64 ritorna il relativo DTO.")
                     .ConsumeMimeTypes("text/plain")
                        .Parameters(new Parameter
                        {
                            Name = "_op",
                            Description = $"Da valorizzare obbligatoriamente a '{"defaultmedia"}'",
                            Required = true,
                            In = Swagger.ObjectModel.ParameterIn.Query,
                            Type = Primitive.FromType(typeof(string)).Type,
                            Enum = new string[] { "defaultmedia" }
                        },
                        new Parameter
                        {
                            Name = "Accept",
                            Description = $"Indicando i valori 'application/json' e 'application/xml' il risultato viene  ritornato in base64. Omettendo questo parametro la codifica di ritorno è binaria.",
                            Required = false,
                            In = Swagger.ObjectModel.ParameterIn.Header,
                            Type = Primitive.FromType(typeof(string)).Type,
                        }
                        )
                     .Response(
                        200,
                        r => r.Description("Stream del media di default per l'id media dato")
                              .Schema<SolraDex.AlyCE.Services.Common.DTO.FileResourceDTO>()
                     )
                     .Response(
                        403,
                        r => r.Description("Se l'utente non ha i necessari privilegi di accesso")
                     )
                     .Response(
                        404,
                        r => r.Description("Se l'id specificato non è stato trovato")
                     )


               )
            );

            // Returns every path for the id as one text/plain string joined by '$', so two media
            // come back as something like pathA$pathB rather than a list.
            Describe["allpaths"] = description => description.AsSwagger(
               with => with.Operation(
                  op => op.OperationId("allpaths")
                     .Tags(resourceName)
                     .Summary("Paths di tutti i media")
                     .Description("Paths di tutti i media (separati dal carattere '$') relativi all'id media indicato")
                     .ConsumeMimeTypes("text/plain")
                     .ProduceMimeTypes("text/plain")
                        .Parameters(new Parameter
                        {
                            Name = "_op",
                            Description = $"Da valorizzare obbligatoriamente a '{"allpaths"}'",
                            Required = true,
                            In = Swagger.ObjectModel.ParameterIn.Query,
                            Type = Primitive.FromType(typeof(string)).Type,
                            Enum = new string[] { "allpaths" }
                        }
                        )
                     .Response(
                        200,
                        r => r.Description("Paths di tutti i media per l'id media dato")
                     )
                     .Response(
                        403,
                        r => r.Description("Se l'utente non ha i necessari privilegi di accesso")
                     )
                     .Response(
                        404,
                        r => r.Description("Se l'id specificato non è stato trovato")
                     )

               )
            );

            // Follows the same Accept rule as defaultmedia. The 200 body is the single media
            // stream when the id has one media and a zip of all of them when it has more, wrapped
            // in FileResourceDTO only for base64.
            Describe["allmedias"] = description => description.AsSwagger(
               with => with.Operation(
                  op => op.OperationId("allmedias")
                     .Tags(resourceName)
                     .Summary("Recupero tutti i media relativi ad un id media")
                     .Description("Ritorna lo stream di dati, se c'è un solo media associato all'id. Ritorna uno zip con tutti i media se sono più di uno. In caso di ritorno con codifica base 64 ritorna il relativo DTO.")
                     .ConsumeMimeTypes("text/plain")
                        .Parameters(new Parameter
                        {
                            Name = "_op",
                            Description = $"Da valorizzare obbligatoriamente a '{"allmedias"}'",
                            Required = true,
                            In = Swagger.ObjectModel.ParameterIn.Query,
                            Type = Primitive.FromType(typeof(string)).Type,
                            Enum = new string[] { "allmedias" }
                        },
                        new Parameter
                        {
                            Name = "Accept",
                            Description = $"Indicando i valori 'application/json' e 'application/xml' il risultato viene  ritornato in base64. Omettendo questo parametro la codifica di ritorno è binaria.",
                            Required = false,
                            In = Swagger.ObjectModel.ParameterIn.Header,
                            Type = Primitive.FromType(typeof(string)).Type,
                        }
                        )
                     .Response(
                        200,
                        r => r.Description("Ritorna lo stream di dati, se c'è un solo media associato all'id. Ritorna uno zip con tutti i media se sono più di uno")
                              .Schema<SolraDex.AlyCE.Services.Common.DTO.FileResourceDTO>()
                     )
                     .Response(
                        403,
                        r => r.Description("Se l'utente non ha i necessari privilegi di accesso")
                     )
                     .Response(
                        404,
                        r => r.Description("Se l'id specificato non è stato trovato")
                     )


               )
            );


            // Registration must precede GetModelForType below, which reads the model back from the
            // catalog; it also provides the definition that the Schema<FileResourceDTO> responses
            // point to.
            ModelCatalog.AddModels(typeof(SolraDex.AlyCE.Services.Common.DTO.FileResourceDTO));

            // The model returned for FileResourceDTO gets a description stressing that the DTO is
            // used only for base64 responses, in line with the Accept rule above.
            var errorModel = ModelCatalog.GetModelForType<SolraDex.AlyCE.Services.Common.DTO.FileResourceDTO>();
            errorModel.Description = "Dto che rappresenta i media richiesti, utilizzato SOLO per la codifica base 64";
            // Walks the model's properties by index and matches each one by exact, case-sensitive
            // name; five known names get descriptions, and any other property keeps the
            // description it already had.
            for (int i = 0; i < errorModel.Properties.Count; i++)
            {
                switch (errorModel.Properties[i].Name)
                {
                    case "Content":
                        errorModel.Properties[i].Description = "Contenuto del media in base 64";
                        break;
                    case "ContentLength":
                        errorModel.Properties[i].Description = "Numero caratteri del media in codifica base 64";
                        break;
                    case "ContentType":
                        errorModel.Properties[i].Description = "Tipo originale del media";
                        break;
                    case "ETag":
                        errorModel.Properties[i].Description = "Identificatore per una specifica versione della risorsa";
                        break;
                    case "LastModified":
                        errorModel.Properties[i].Description = "Data ultima modifica del file richiesto, in formato RFC 2822";
                        break;
                    // Unlisted properties fall through untouched, so a property added to the DTO
                    // gets no description until it has a case here.
                    default:
                        break;
                }
            }
        }
    }
}
