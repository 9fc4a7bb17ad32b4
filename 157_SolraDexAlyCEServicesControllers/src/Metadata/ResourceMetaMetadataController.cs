/*
 * Fills in the Swagger documentation for the domain-metadata endpoint by overriding three hooks of
 * the generic metadata base class. These hooks set the tag text, the descriptions of the main and
 * nested models, and the description of the single GET operation. Each hook runs its base
 * implementation before adding its own annotations. The nested models for properties, relations
 * and value ranges are registered in the shared model catalog and annotated here. KeyValuePairItem
 * exists only as a schema shape, used by the thesaurus documentation in the same namespace.
 */
using Nancy.Routing;
using Nancy.Swagger.Services;
using Swagger.ObjectModel.Builders;
using Swagger.ObjectModel;
using SolraDex.AlyCE.Services.Common.DTO;
using System.Linq;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using WebApi.Shared;
using Nancy.Swagger;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{
    /// <summary>
    /// Swagger documentation module for the domain-metadata resource; the wrapped controller is
    /// built with routing disabled and only supplies operation names here.
    /// </summary>
    public class ResourceMetaMetadataController : V1MetadataController<ResourceMetaDTO>
    {
        /// <summary>
        /// Creates the controller with argument true and hands it to the base, which exposes it as
        /// Controller; OnRoutingDescriptionsCreated later casts it back to read the operation name.
        /// The two catalogs and the searcher are passed straight through.
        /// </summary>
        public ResourceMetaMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new ResourceMetaController(true), modelCatalog, tagCatalog, searcher)
        { }

        protected override void OnTagCreated()
        {
            // The base hook runs first, so the text below replaces any description the base may
            // have set on Tag.
            base.OnTagCreated();

            //
            // Specifica la documentazione del tag
            //
            Tag.Description = "metadati del dominio applicativo";
        }

        protected override void OnModelCreated()
        {
            // The base hook runs before Model is read below, and the descriptions assigned
            // afterwards take precedence.
            base.OnModelCreated();

            //
            // Specifica la documentazione del model principale
            //
            Model.Description = "I metadati del dominio applicativo per la risorsa indicata";
            // Single compares names with ordinal, case-sensitive string.Equals and throws
            // InvalidOperationException when the DTO has no property with that name or has more
            // than one. Renaming a DTO property therefore fails here instead of silently leaving
            // the property undocumented.
            Model.Properties.Single(p => string.Equals("Name", p.Name)).Description = "Il nome della risorsa";
            Model.Properties.Single(p => string.Equals("Type", p.Name)).Description = "Il nome del DTO associato alla risorsa";
            Model.Properties.Single(p => string.Equals("EntityName", p.Name)).Description = "Il nome della entità associata alla risorsa";
            Model.Properties.Single(p => string.Equals("Properties", p.Name)).Description = "La lista delle proprietà definite";
            Model.Properties.Single(p => string.Equals("Relations", p.Name)).Description = "la lista delle relazioni definite";

            //
            // Loads nested dto(s)
            //
            var dPropertyInfo = ModelCatalog.AddModel<ResourceMetaPropertyDTO>();

            // AddModel registers ResourceMetaPropertyDTO in the shared catalog and returns its
            // model, which is annotated with the same Single lookups. Each listed property name
            // must exist on that DTO.
            dPropertyInfo.Description = "I metadati relativi ad una proprietà della risorsa indicata";
            dPropertyInfo.Properties.Single(p => string.Equals("PropertyName", p.Name)).Description = "Il nome della proprietà nel DTO";
            dPropertyInfo.Properties.Single(p => string.Equals("PropertyType", p.Name)).Description = "Il tipo della proprietà nel DTO";
            dPropertyInfo.Properties.Single(p => string.Equals("IsKey", p.Name)).Description = "Se 'true' la proprietà rappresenta una chiave";
            dPropertyInfo.Properties.Single(p => string.Equals("Mandatory", p.Name)).Description = "Se 'true' la proprietà è obbligatoria";
            dPropertyInfo.Properties.Single(p => string.Equals("EntityPropertyName", p.Name)).Description = "Il nome della proprietà nell'entità associata alla proprietà nel DTO, se esiste";
            dPropertyInfo.Properties.Single(p => string.Equals("EntityPropertyType", p.Name)).Description = "Il tipo della proprietànell'entità associata alla proprietà nel DTO, se esiste";
            dPropertyInfo.Properties.Single(p => string.Equals("RangeValue", p.Name)).Description = "Le informazioni di tipo 'range di valori' per la proprietà, se presenti";

            // Same pattern for the relation DTO: it is registered, then each named property is
            // described.
            var dRelationInfo = ModelCatalog.AddModel<ResourceMetaRelationDTO>();

            dRelationInfo.Description = "I metadati relativi ad una relazione della risorsa indicata";
            dRelationInfo.Properties.Single(p => string.Equals("RelationName", p.Name)).Description = "Il nome della relazione nel DTO";
            dRelationInfo.Properties.Single(p => string.Equals("RelationType", p.Name)).Description = "Il tipo della relazione nel DTO";
            dRelationInfo.Properties.Single(p => string.Equals("EntityRelationName", p.Name)).Description = "Il nome della relazione nell'entità associata alla relazione nel DTO, se esiste";
            dRelationInfo.Properties.Single(p => string.Equals("EntityRelationType", p.Name)).Description = "Il tipo della relazione nell'entità associata alla relazione nel DTO, se esiste";

            // The property is kept in a variable because it receives both a description and an
            // enum list.
            var multiplicity = dRelationInfo.Properties.Single(p => string.Equals("Multiplicity", p.Name));
            multiplicity.Description = "La molteplicità della relazione";
            // The enum advertises exactly these three strings as allowed values, so a client
            // reading the schema sees "1:*" among them. Nothing here checks that the DTO actually
            // produces only these values.
            multiplicity.Enum = new string[] { "1:1", "1:01", "1:*" };

            dRelationInfo.Properties.Single(p => string.Equals("IsExternal", p.Name)).Description = "Se 'true' la relazione è di tipo 'external', se 'false' è di tipo 'internal'";
            dRelationInfo.Properties.Single(p => string.Equals("Meta", p.Name)).Description = "I metadati di dettaglio della relazione";

            // The range-of-values DTO is registered last and annotated the same way. Its Name
            // property is looked up in this model, not in the main model.
            var dRangeValueInfo = ModelCatalog.AddModel<ResourceMetaRangeValueDTO>();

            dRangeValueInfo.Description = "I metadati relativi ad un range di valori enumerato";
            dRangeValueInfo.Properties.Single(p => string.Equals("Name", p.Name)).Description = "Il nome identificativo del 'range di valori'";
            dRangeValueInfo.Properties.Single(p => string.Equals("AllowedValues", p.Name)).Description = "La lista dei valori ammessi";
            dRangeValueInfo.Properties.Single(p => string.Equals("AllowedValuesDescription", p.Name)).Description = "La lista delle descrizioni per ognuno dei valori ammessi";
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The cast is needed to reach GetOp and throws InvalidCastException if Controller is
            // not a ResourceMetaController.
            var controller = (ResourceMetaController)Controller;

            // The description is stored under controller.GetOp, and the same value is used as
            // OperationId. This ties the documented operation to the controller's operation name.
            Describe[controller.GetOp] = (RouteDescription b) => b.AsSwagger(
                with => with.Operation(
                    op =>
                    {
                        // Declares one required query parameter, resourceName, whose Swagger type
                        // comes from Primitive.FromType(string). Documents three responses: 200
                        // with the ResourceMetaDTO schema, 400 when resourceName is missing, and
                        // 404 when the resource is not found.
                        op.DefaultDTO(true)
                            .OperationId(controller.GetOp)
                            .Tag(Tag.Name)
                            .Summary("Get metadati del dominio applicativo")
                            .Description("Recupera i metadati del dominio applicativo per la risorsa indicata")
                            .Parameters(
                                new Parameter
                                {
                                    In = ParameterIn.Query,
                                    Name = "resourceName",
                                    Description = "Il nome della risorsa di cui recuperare i metadati",
                                    Required = true,
                                    Type = Primitive.FromType(typeof(string)).Type,
                                }
                            )
                            .Response(200, r => r.Schema<ResourceMetaDTO>().Description("I metadati del dominio applicativo per la risorsa specficata"))
                            .Response(400, r => r.Description("Se il parametro obbligatorio 'resourceName' non è stato specificato"))
                            .Response(404, r => r.Description("Se la risorsa indicata non è stata trovata"))
                        ;
                    }
                )
            );
        }
    }

    /// <summary>
    /// Obsolete with false produces only a compiler warning wherever the class is referenced. With
    /// no access modifier the class is internal to its assembly. ThesaurusMetadataController uses
    /// it as the element type of the documented Data property.
    /// </summary>
    [System.Obsolete("usata solo per la documentazione swagger di ExtesionInfo", false)]
    class KeyValuePairItem
    {
        public string Key { get; set; }
        public string Value { get; set; }
    }
}
