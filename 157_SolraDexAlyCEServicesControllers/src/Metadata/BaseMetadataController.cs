/*
 * Builds the Swagger documentation for one REST resource whose payload type is TDTO. The
 * constructor looks up a connection string and opens a Swagger session with it. Inside that
 * session it runs four stages in order: register type mappings, add a tag named after the
 * controller's resource, describe the DTO model from descriptor metadata, and register one
 * operation description for each capability the controller declares. Any failure is logged and
 * swallowed, so one resource cannot stop the rest of the documentation from being built.
 * Subclasses plug in through the virtual On... hooks, and each hook runs right after its stage.
 */
namespace SolraDex.AlyCE.Services.Controllers.Metadata
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Data.SqlClient;
    using System.Diagnostics;
    using System.Diagnostics.CodeAnalysis;
    using System.Linq;

    using Nancy.Routing;
    using Nancy.Swagger;
    using Nancy.Swagger.Modules;
    using Nancy.Swagger.Services;

    using Swagger.ObjectModel;
    using Swagger.ObjectModel.Builders;

    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.Descriptors.Services;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Common.DTO;
    using SolraDex.AlyCE.Services.Controllers.Helpers;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using WebApi.Shared;

    /// <summary>
    /// Each closed generic type, one per DTO, gets its own copy of the static fields. The
    /// controller instance supplies the resource name, the capability flags and the operation ids
    /// that every description below is keyed by.
    /// </summary>
    public abstract class BaseMetadataController<TDTO> : SwaggerMetadataModule
        where TDTO : class, IDTO, new()
    {
        /// <summary>
        /// Every log call in this class is guarded by an Is...Enabled check, so messages are not
        /// formatted when that level is off.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.FwLogger;

        [NotNull]
        private readonly BaseController _controller;

        [CanBeNull]
        private Tag _tag;

        [CanBeNull]
        private SwaggerModelData _model;

        [NotNull]
        private readonly IConnectionStringSearcher _searcher;

        [NotNull]
        private static readonly string DTOTypeName = typeof(TDTO).Name;

        [NotNull]
        protected BaseController Controller
        {
            get { return _controller; }
        }

        [CanBeNull]
        protected Tag Tag
        {
            get { return _tag; }
        }

        [CanBeNull]
        protected SwaggerModelData Model
        {
            get { return _model; }
        }

        /// <summary>
        /// Only controller and searcher are null-checked here. modelCatalog and tagCatalog go
        /// straight to the base module, which exposes them as ModelCatalog and TagCatalog.
        /// </summary>
        protected BaseMetadataController([NotNull] BaseController controller, [NotNull] ISwaggerModelCatalog modelCatalog, [NotNull] ISwaggerTagCatalog tagCatalog, [NotNull] IConnectionStringSearcher searcher)
            : base(modelCatalog, tagCatalog)
        {
            if (controller is null)
            {
                throw new ArgumentNullException(nameof(controller));
            }

            if (searcher is null)
            {
                throw new ArgumentNullException(nameof(searcher));
            }

            _controller = controller;
            _searcher = searcher;

            try
            {
                // With no connection string the constructor warns and returns. No mapping, tag,
                // model or operation is then registered for this resource.
                var connectionString = _searcher.GetFirstConnectionStringAvailable();
                if (string.IsNullOrEmpty(connectionString))
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Valid ConnectionString NOT found");
                    }
                    return;
                }

                var csBuilder = new SqlConnectionStringBuilder(connectionString);
                // The session helper is disposed at the end of the using block, even when a stage
                // throws. Mappings are registered first so they are in place before any model is
                // added. The tag is created before the routes because every operation description
                // reads Tag.Name.
                using (new SwaggerSessionHelper(csBuilder))
                {
                    CreateMappings();
                    CreateTag();
                    CreateModel();
                    CreateRoutingDescriptions();
                }
            }
            catch (Exception exc)
            {
                // NOTA: vengono gestite le anomalie perche un'anomalia nel creare la documentazione per uno specifico tipo, può provocare l'anomalia della creazione globale della documentazione
                if (Logger.IsErrorEnabled())
                {
                    // This also catches the ArgumentException from DescribeModel and the
                    // NotImplementedException from CreateRoutingDescriptions. Stages that already
                    // finished stay registered in the shared catalogs, so a route-stage failure
                    // still leaves the tag and model in place.
                    Logger.Error($"{nameof(BaseMetadataController<TDTO>)}: exception thrown when creating docs");
                    Logger.Error(exc);
                }
            }
        }

        /// <summary>
        /// The first group maps primitives onto a type Swagger can represent, e.g. uint to int,
        /// decimal to double, and Guid and byte[] to string. The second maps each nullable onto its
        /// underlying type. ExtensionInfo is documented as a sequence of KeyValuePairItem. The
        /// mappings live in the static SwaggerTypeMapping, so they are shared by every metadata
        /// module.
        /// </summary>
        private void CreateMappings()
        {
            AddSwaggerMapping<char, string>();
            AddSwaggerMapping<byte, int>();
            AddSwaggerMapping<sbyte, int>();
            AddSwaggerMapping<short, int>();
            AddSwaggerMapping<ushort, int>();
            AddSwaggerMapping<uint, int>();
            AddSwaggerMapping<ulong, long>();
            AddSwaggerMapping<decimal, double>();
            AddSwaggerMapping<byte[], string>();
            AddSwaggerMapping<Guid, string>();

            AddSwaggerMapping<bool?, bool>();
            AddSwaggerMapping<char?, char>();
            AddSwaggerMapping<byte?, byte>();
            AddSwaggerMapping<sbyte?, sbyte>();
            AddSwaggerMapping<short?, short>();
            AddSwaggerMapping<ushort?, ushort>();
            AddSwaggerMapping<int?, int>();
            AddSwaggerMapping<uint?, uint>();
            AddSwaggerMapping<long?, long>();
            AddSwaggerMapping<ulong?, ulong>();
            AddSwaggerMapping<float?, float>();
            AddSwaggerMapping<double?, double>();
            AddSwaggerMapping<decimal?, decimal>();
            AddSwaggerMapping<Guid?, Guid>();
            AddSwaggerMapping<ExtensionInfo, IEnumerable<KeyValuePairItem>>();

            // Runs after the built-in mappings. A subclass that maps a source type already listed
            // above has no effect, because AddSwaggerMapping skips types that are already mapped.
            OnMappingsCreated();
        }

        protected virtual void OnMappingsCreated()
        {
        }

        private void CreateTag()
        {
            // The resource name serves as both the tag name and its description. The tag is added
            // to the shared catalog so that every operation below can group under it.
            var resourceName = _controller.ResourceName;
            _tag = new Tag
                       {
                           Name = resourceName,
                           Description = resourceName,
                       };

            TagCatalog.AddTag(_tag);

            OnTagCreated();
        }

        protected virtual void OnTagCreated()
        {
        }

        private void CreateModel()
        {
            // KeyValuePairItem is added and described before any DTO, because ExtensionInfo
            // properties are mapped to a sequence of it. The Debug.Assert checks only in debug
            // builds.
            ModelCatalog.AddModels(typeof(KeyValuePairItem));
            var kvp = ModelCatalog.GetModelForType<KeyValuePairItem>();
            Debug.Assert(kvp != null, "kvp != null");
            kvp.Description = "Contenitore generico di valori di tipo 'object'";

            // The validation DTOs are described here because the Validate and ValidateProperties
            // operations use ValidateDTO as their response schema.
            DescribeValidateModels();

            // Describes TDTO and, through internal relations, every DTO nested inside it. The
            // model returned is the one the operations reference as Schema<TDTO>.
            _model = DescribeModel<TDTO>();
            Debug.Assert(_model != null, "_model != null");

            OnModelCreated();
        }

        /// <summary>
        /// Single throws InvalidOperationException when a named property is missing or appears
        /// twice, and that exception reaches the constructor's catch. Items is retyped to
        /// ValidationResultDTO so that the schema shows the element type of the list.
        /// </summary>
        private void DescribeValidateModels()
        {
            ModelCatalog.AddModels(typeof(ValidateDTO));
            var model = ModelCatalog.GetModelForType(typeof(ValidateDTO));
            Debug.Assert(model != null, "model != null");
            model.Description = "DTO che identifica il risultato di una validazione sui dati";
            var itemsProperty = model.Properties.Single(p => string.Equals("Items", p.Name));
            itemsProperty.Description = "La lista dei risultati di validazione";
            itemsProperty.Type = typeof(ValidationResultDTO);

            ModelCatalog.AddModels(typeof(ValidationResultDTO));
            model = ModelCatalog.GetModelForType(typeof(ValidationResultDTO));
            Debug.Assert(model != null, "model != null");
            model.Description = "DTO che identifica il risultato di una validazione su una proprietà";
            model.Properties.Single(p => string.Equals("Message", p.Name)).Description = "Il messaggio di validazione";
            model.Properties.Single(p => string.Equals("IsWarning", p.Name)).Description = "Indica che il messaggio di validazione rappresenta un avviso";
            model.Properties.Single(p => string.Equals("IsError", p.Name)).Description = "Indica che il messaggio di validazione rappresenta un errore";
            // The match ignores case, so it finds the property under either casing. The rename
            // then changes only the name shown in the documentation to DtoName. The same applies
            // to DtoPropertyName below.
            var dtoNameProperty = model.Properties.Single(p => string.Equals("DTOName", p.Name, StringComparison.OrdinalIgnoreCase));
            dtoNameProperty.Name = "DtoName";
            dtoNameProperty.Description = "Il nome del DTO a cui appartiene la proprietà";
            var dtoPropertyNameProperty = model.Properties.Single(p => string.Equals("DTOPropertyName", p.Name, StringComparison.OrdinalIgnoreCase));
            dtoPropertyNameProperty.Name = "DtoPropertyName";
            dtoPropertyNameProperty.Description = "Il nome della proprietà del DTO non valida";
        }

        /// <summary>
        /// Gives subclasses a typed entry point limited to IDTO types, e.g. to describe extra DTOs
        /// from OnModelCreated.
        /// </summary>
        [NotNull]
        protected SwaggerModelData DescribeModel<T>()
            where T : IDTO
        {
            return DescribeModel(typeof(T));
        }

        [NotNull]
        private SwaggerModelData DescribeModel([NotNull] Type type)
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("Start create swagger description for class {0}", type.FullName);
            }

            ModelCatalog.AddModels(type);

            var model = ModelCatalog.GetModelForType(type);
            Debug.Assert(model != null, "model != null");

            // A non-empty Description marks a model as already visited. The type name is written
            // as its description before any recursion, so a cycle such as A to B and back to A
            // stops here instead of recursing forever.
            if (!string.IsNullOrEmpty(model.Description))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Model '{0}' already described: ignored", type.FullName);
                }

                return model;
            }

            var dtoName = type.Name;
            // This placeholder is set before any lookup, so every early return below still leaves
            // a non-empty description and the visited mark.
            model.Description = dtoName;
            var descriptorProvider = FrameworkServices.DescriptorProvider;
            // The descriptor is looked up by the short type name, not FullName. Two DTO types with
            // the same Name in different namespaces therefore read the same descriptor.
            var dtoDescriptor = descriptorProvider.ReadDTODescriptor(dtoName);
            if (dtoDescriptor == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Expected DTODescriptor not found for DTO '{0}'", dtoName);
                }

                return model;
            }

            var entityName = dtoDescriptor.EntityName;
            var entity = dtoDescriptor.Entity;
            if (entity == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Expected EntityDescriptor not found for Entity '{0}' mapped to DTO '{1}'", entityName, dtoName);
                }

                return model;
            }

            // The entity's description replaces the type-name placeholder only when it is
            // non-empty.
            var entityDescription = entity.Descriptions.TryGetDescription();
            if (string.IsNullOrEmpty(entityDescription))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Descriptions NULL for EntityDescriptor '{0}'", entity);
                }
            }
            else
            {
                model.Description = entityDescription;
            }

            // Sorting by name fixes the processing and warning order. The match on model
            // properties is ordinal and case-sensitive, so "Id" and "ID" do not match and only a
            // warning is logged. SingleOrDefault throws if the model has two properties with the
            // same name.
            var dtoProperties = dtoDescriptor.Properties.OrderBy(p => p.PropertyName);
            foreach (var dtoProperty in dtoProperties)
            {
                var dtoPropertyName = dtoProperty.PropertyName;
                var propertyDescription = model.Properties.SingleOrDefault(p => string.Equals(p.Name, dtoPropertyName));
                if (propertyDescription == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Expected dtoProperty '{0}' not found for Entity '{1}' mapped to DTO '{2}'", dtoPropertyName, entityName, dtoName);
                    }
                    continue;
                }

                var entityPropertyName = dtoProperty.EntityPropertyName;
                var entityPropertyDescriptor = dtoProperty.EntityPropertyDescriptor;
                // Returns immediately with the model as filled so far. Later properties in name
                // order, all relations and any nested internal DTOs are then left undescribed.
                if (entityPropertyDescriptor == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Expected EntityPropertyDescriptor not found for entityProperty '{0}' mapped to dtoProperty '{1}'", entityPropertyName, dtoPropertyName);
                    }

                    return model;
                }
                var propertyText = entityPropertyDescriptor.Descriptions.TryGetDescription();
                if (string.IsNullOrEmpty(propertyText))
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Descriptions NULL for PropertyDescriptor '{0}'", entityPropertyDescriptor);
                    }
                }
                else
                {
                    propertyDescription.Description = propertyText;
                }

                // Required follows the entity property's Mandatory flag, whether or not
                // description text was found.
                var mandatory = entityPropertyDescriptor.Mandatory;
                propertyDescription.Required = mandatory;
            }

            // External and internal relations are searched together by principal navigation
            // property name. SingleOrDefault throws when that name occurs more than once across
            // both lists, which ends in the constructor's catch.
            var relations = entity.ExternalRelations.Concat(entity.InternalRelations).ToList();
            // Materialised with ToList because the list is enumerated twice: here and again for
            // the internal relations below.
            var dtoRelations = dtoDescriptor.Relations.OrderBy(r => r.DTOPrincipalNavigationPropertyName).ToList();
            foreach (var dtoRelation in dtoRelations)
            {
                var dtoRelationName = dtoRelation.DTOPrincipalNavigationPropertyName;
                var relationDescription = model.Properties.SingleOrDefault(p => string.Equals(p.Name, dtoRelationName));
                if (relationDescription == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Expected dtoRelation '{0}' not found for Entity '{1}' mapped to DTO '{2}'", dtoRelationName, entityName, dtoName);
                    }

                    continue;
                }

                var entityRelationName = dtoRelation.EntityPrincipalNavigationPropertyName;
                // The lookup uses the entity-side navigation name, which may differ from the
                // DTO-side name matched above.
                var entityRelationDescriptor = relations.SingleOrDefault(r => string.Equals(r.PrincipalNavigationPropertyName, entityRelationName));
                if (entityRelationDescriptor == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Expected EntityRelationDescriptor not found for entityRelation '{0}' mapped to dtoProperty '{1}'", entityRelationName, dtoRelationName);
                    }

                    // Returns immediately with the model as filled so far. The remaining relations
                    // and every nested internal DTO then stay undescribed.
                    return model;
                }

                var relText = entityRelationDescriptor.Descriptions.TryGetDescription();
                if (string.IsNullOrEmpty(relText))
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Descriptions NULL for RelationDescriptor '{0}'", entityRelationDescriptor);

                    }
                }
                else
                {
                    relationDescription.Description = relText;
                }

                // Required is true only when the relation has single multiplicity and the relevant
                // side is exactly "1". That side is the principal one for external relations and
                // the dependent one for internal relations. For example, an external relation with
                // single multiplicity and PrincipalMultiplicity "1" gives true, and any other
                // string gives false. Without single multiplicity the result is false and the
                // multiplicities are not read.
                var mandatory = entityRelationDescriptor.IsSingleMultiplicity();
                if (mandatory)
                {
                    if (dtoRelation.IsExternal)
                    {
                        mandatory = string.Equals("1", entityRelationDescriptor.PrincipalMultiplicity);
                    }
                    else
                    {
                        mandatory = string.Equals("1", entityRelationDescriptor.DependentMultiplicity);
                    }
                }

                relationDescription.Required = mandatory;
            }

            // The filter runs over the whole relation list, so internal relations skipped above by
            // continue are still described here.
            var internalDtoRelations = dtoRelations.Where(r => !r.IsExternal);
            foreach (var dtoRelation in internalDtoRelations)
            {
                // An unresolvable type is logged and thrown as ArgumentException. This aborts the
                // description of TDTO up to the constructor's catch, while models already added
                // stay in the catalog.
                var relatedType = dtoRelation.RelatedDTO.ActivationInfo.ResolveType();
                if (relatedType is null)
                {
                    var fullClass = dtoRelation.RelatedDTO.ActivationInfo.FullClassName;
                    var err = string.Format("Impossibile recuperare il tipo {0}", fullClass);
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(err);
                    }

                    throw new ArgumentException(err);
                }

                // Associazione interna: ASMD corrisponde ad un DTO presente all'interno del DTO principale
                // e quindi deve essere descritto anch'esso
                var internalModel = DescribeModel(relatedType);
                // Only the catalog registration matters here; the returned model is checked in
                // debug builds and otherwise unused.
                Debug.Assert(internalModel != null, "internalModel != null");
            }

            return model;
        }

        protected virtual void OnModelCreated()
        {
        }

        private void CreateRoutingDescriptions()
        {
            // Throws before any operation is described. The constructor's catch logs it, so this
            // resource keeps its tag and model but documents no operations.
            if (Controller.HandleInternalResources)
            {
                throw new NotImplementedException("Metadata per InternalResources");
            }

            // Each operation checks its own capability flag. The calls are independent, and their
            // order only sets the order in which Describe entries are added.
            CreateGetByIdDescription();
            CreateSearchDescription();
            CreateValidateDescription();
            CreateValidatePropertiesDescription();
            CreateCreateDescription();
            CreateUpdateDescription();
            CreateDeleteDescription();

            OnRoutingDescriptionsCreated();
        }

        /// <summary>
        /// Every Create...Description method below follows this pattern. It checks one capability
        /// flag, builds an operation lambda, and stores a Describe entry keyed by the controller's
        /// operation id for that action.
        /// </summary>
        private void CreateGetByIdDescription()
        {
            const RequestContext context = RequestContext.ForceId;
            // Capabilities is tested as a flags value. With Search | Create set, for example, only
            // the search and create operations are described, and get-by-id returns here.
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            // The lambda is stored, not run. It executes when the Swagger route metadata is built,
            // after the constructor's session has been disposed. That is why
            // InternalOnRoutingDescriptionCreating opens a new one, and why Tag is read only at
            // that later time.
            Action<OperationBuilder> createOp =
                op =>
                    {
                        op.DefaultDTO().OperationId(Controller.GetByIdOpId).Tag(Tag.Name).Summary($"Get '{DTOTypeName}'").Description($"Recupero l'oggetto di tipo '{DTOTypeName}' corrispondente all'id specificato")
                            .Parameter(
                                new Parameter
                                    {
                                        In = ParameterIn.Path,
                                        Name = "id",
                                        Description = $"L'id dell'oggetto di tipo '{DTOTypeName}' da recuperare",
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type
                                    })
                            .Response(200, r => r.Schema<TDTO>().Description($"L'oggetto di tipo '{DTOTypeName}' richiesto"))
                            .Response(404, r => r.Description("Se l'oggetto richiesto non è stato trovato"));
                        // Runs after the built-in parameters and responses are set, so a subclass
                        // can add to or override them for this operation.
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            // The Describe entry is keyed by the operation id, which links this description to the
            // route registered under that name.
            Describe[Controller.GetByIdOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateSearchDescription()
        {
            const RequestContext context = RequestContext.Search;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        // Search is requested with the query parameter _op=search and a
                        // SearchGroupDTO body. The 200 response has no schema, only a description.
                        op.DefaultDTO().OperationId(Controller.SearchOpId).Tag(Tag.Name).Summary($"Search '{DTOTypeName}'").Description($"Ricerca libera tra gli oggetti di tipo '{DTOTypeName}'")
                            .Parameter(
                                new Parameter
                                    {
                                        In = ParameterIn.Query,
                                        Name = "_op",
                                        Description = string.Format("Da valorizzare obbligatoriamente a '{0}' per attivare la funzionalità di ricerca", "search"),
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type,
                                        Enum = new[] { "search" }
                                    })
                            .BodyParameter(b => b.Name("body").Schema<SearchGroupDTO>().Description("Il filtro di ricerca da applicare, valido per tutte le proprietà del DTO. Per gli esempi fare riferimento al manuale \"SolnoVio - Utilizzo\"."))
                            .Response(200, r => r.Description($"La lista di oggetti di tipo '{DTOTypeName}' corrispondenti al risultato della ricerca"))
                            .Response(400, r => r.Description("Se il filtro di ricerca non è stato specificato"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.SearchOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateValidateDescription()
        {
            const RequestContext context = RequestContext.Validate;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        // Both the valid (200) and the invalid (409) outcome return a ValidateDTO.
                        // The two differ only in whether validation messages are present.
                        op.DefaultText().OperationId(Controller.ValidateOpId).Tag(Tag.Name).Summary($"Validate '{DTOTypeName}'").Description($"Validazione di un oggetto di tipo '{DTOTypeName}'")
                            .Parameter(
                                new Parameter
                                    {
                                        In = ParameterIn.Query,
                                        Name = "_op",
                                        Description = string.Format("Da valorizzare obbligatoriamente a '{0}' per attivare la funzionalità di validazione", "validate"),
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type,
                                        Enum = new[] { "validate" }
                                    })
                            .BodyParameter(b => b.Name("body").Schema<TDTO>().Description($"L'oggetto di tipo '{DTOTypeName}' da validare"))
                            .Response(200, r => r.Schema<ValidateDTO>().Description("Se l'oggetto specificato risulta VALIDO: il contenuto della risposta NON contiene messaggi di validazione"))
                            .Response(400, r => r.Description("Se l'oggetto da validare non è stato specificato"))
                            .Response(409, r => r.Schema<ValidateDTO>().Description("Se l'oggetto specificato risulta NON VALIDO: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.ValidateOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateValidatePropertiesDescription()
        {
            const RequestContext context = RequestContext.ValidateProperties;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        op.DefaultText().OperationId(Controller.ValidatePropertiesOpId).Tag(Tag.Name).Summary($"ValidateProperties '{DTOTypeName}'").Description($"Validazione di una o più proprietà di un oggetto di tipo '{DTOTypeName}'")
                            .Parameter(
                                new Parameter
                                    {
                                        In = ParameterIn.Query,
                                        Name = "_op",
                                        Description = string.Format("Da valorizzare obbligatoriamente a '{0}' per attivare la funzionalità di validazione delle proprietà", "validateproperties"),
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type,
                                        Enum = new[] { "validateproperties" }
                                    })
                            .Parameters(
                                new[]
                                {
                                new Parameter
                                    {
                                        // propertyName carries comma-separated key=value pairs
                                        // that are assigned before validation. The optional id
                                        // selects an existing object, or an empty value for a new
                                        // one.
                                        In = ParameterIn.Form,
                                        Name = "propertyName",
                                        Description = "Una o più coppie 'chiave=valore' in cui la chiave è il nome della proprietà del DTO e il valore è il valore da assegnare prima di eseguire la validazione stessa",
                                        CollectionFormat = CollectionFormats.Csv,
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type,
                                    },
                                new Parameter
                                    {
                                        In = ParameterIn.Form,
                                        Name = "id",
                                        Description = "L'id di un oggetto esistente su cui validare le proprietà, oppure '' per la validazione delle proprietà nei confronti di un nuovo oggetto",
                                        Required = false,
                                        Type = Primitive.FromType(typeof(string)).Type,
                                    }
                                })
                            .Response(200, r => r.Schema<ValidateDTO>().Description("Se le proprietà dell'oggetto specificate risultano VALIDE: il contenuto della risposta NON contiene messaggi di validazione"))
                            .Response(400, r => r.Description("Se le proprietà dell'oggetto da validare non sono state specificate"))
                            .Response(409, r => r.Schema<ValidateDTO>().Description("Se una o più proprietà dell'oggetto specificate risultano NON VALIDE: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.ValidatePropertiesOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateCreateDescription()
        {
            const RequestContext context = RequestContext.Create;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        // A successful create returns 201 with the new DTO and a Location header
                        // holding the resource's id as a URI.
                        op.DefaultDTO().OperationId(Controller.CreateOpId).Tag(Tag.Name).Summary($"Create '{DTOTypeName}'").Description($"Creazione di un nuovo oggetto di tipo '{DTOTypeName}'")
                            .BodyParameter(b => b.Name("body").Schema<TDTO>().Description($"L'oggetto di tipo '{DTOTypeName}' da creare"))
                            .Response(
                                201,
                                r => r.Schema<TDTO>().Description("Se l'oggetto è stato creato correttamente").Header(
                                    "Location",
                                    new Header
                                        {
                                            Description = "L'id (in formato URI) della risorsa appena creata"
                                        }))
                            .Response(400, r => r.Description("Se l'oggetto non è stato creato: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                            .Response(409, r => r.Description("Se l'oggetto non è stato creato a causa di logiche di business non rispettate: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.CreateOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateUpdateDescription()
        {
            const RequestContext context = RequestContext.Update;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        op.DefaultDTO().OperationId(Controller.UpdateOpId).Tag(Tag.Name).Summary($"Update '{DTOTypeName}'").Description($"Aggiornamento di un oggetto di tipo '{DTOTypeName}'")
                            .Parameters(
                                new[]
                                {
                                new Parameter
                                    {
                                        // The required id selects the object to update. The
                                        // optional force parameter lists integer error codes,
                                        // comma-separated, to ignore during the operation.
                                        In = ParameterIn.Path,
                                        Name = "id",
                                        Description = $"L'id dell'oggetto di tipo '{DTOTypeName}' da aggiornare",
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type
                                    },
                                new Parameter
                                    {
                                        In = ParameterIn.Path,
                                        Name = "force",
                                        Description = "Il codice (o i codici separati da ',') di errore da ignorare nell'esecuzione della operazione",
                                        CollectionFormat = CollectionFormats.Csv,
                                        Required = false,
                                        Type = Primitive.FromType(typeof(int)).Type
                                    }
                                })
                            .BodyParameter(b => b.Name("body").Schema<TDTO>().Description($"L'oggetto di tipo '{DTOTypeName}' da aggiornare"))
                            .Response(200, r => r.Description("Se l'oggetto è stato aggiornato correttamente"))
                            .Response(400, r => r.Description("Se l'oggetto non è stato aggiornato: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                            .Response(404, r => r.Description("Se l'oggetto non è stato trovato"))
                            .Response(409, r => r.Description("Se l'oggetto non è stato aggiornato a causa di logiche di business non rispettate: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.UpdateOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        private void CreateDeleteDescription()
        {
            const RequestContext context = RequestContext.Delete;
            if (!Controller.Capabilities.HasFlag(context))
            {
                return;
            }

            Action<OperationBuilder> createOp =
                op =>
                    {
                        // Delete takes only the path id and declares 200, 400, 404 and 409
                        // responses, with no schema on any of them.
                        op.DefaultDTO().OperationId(Controller.DeleteOpId).Tag(Tag.Name).Summary($"Delete '{DTOTypeName}'").Description($"Eliminazione di un oggetto di tipo '{DTOTypeName}'")
                            .Parameter(
                                new Parameter
                                    {
                                        In = ParameterIn.Path,
                                        Name = "id",
                                        Description = $"L'id dell'oggetto di tipo '{DTOTypeName}' da eliminare",
                                        Required = true,
                                        Type = Primitive.FromType(typeof(string)).Type
                                    })
                            .Response(200, r => r.Description("Se l'oggetto è stato eliminato correttamente"))
                            .Response(400, r => r.Description("Se l'oggetto non è stato eliminato: il contenuto della risposta contiene i messaggi di validazione prodotti"))
                            .Response(404, r => r.Description("Se l'oggetto non è stato trovato"))
                            .Response(409, r => r.Description("Se l'oggetto non è stato eliminato a causa di logiche di business non rispettate: il contenuto della risposta contiene i messaggi di validazione prodotti"));
                        InternalOnRoutingDescriptionCreating(context, op);
                    };

            Describe[Controller.DeleteOpId] = b => b.AsSwagger(with => with.Operation(createOp));
        }

        /// <summary>
        /// Wraps the subclass hook in a fresh Swagger session, because it runs after construction.
        /// The searcher is queried again on each call. The assert checks a non-empty connection
        /// string only in debug builds; Describe entries exist only when construction found one.
        /// </summary>
        private void InternalOnRoutingDescriptionCreating(RequestContext context, OperationBuilder action)
        {
            Debug.Assert(_searcher != null, "_searcher != null");

            var connectionString = _searcher.GetFirstConnectionStringAvailable();
            Debug.Assert(!string.IsNullOrEmpty(connectionString), "!String.IsNullOrEmpty(connectionString)");
            var csBuilder = new SqlConnectionStringBuilder(connectionString);
            using (new SwaggerSessionHelper(csBuilder))
            {
                OnRoutingDescriptionCreating(context, action);
            }
        }

        protected virtual void OnRoutingDescriptionCreating(RequestContext context, OperationBuilder action)
        {
        }

        protected virtual void OnRoutingDescriptionsCreated()
        {
        }

        /// <summary>
        /// Mappings are global and the first registration for a source type wins. Repeated calls,
        /// whether from other closed types or from subclass hooks, leave an existing mapping
        /// unchanged.
        /// </summary>
        protected void AddSwaggerMapping<TSource, TDest>()
        {
            if (!SwaggerTypeMapping.IsMappedType(typeof(TSource)))
                SwaggerTypeMapping.AddTypeMapping(typeof(TSource), typeof(TDest));
        }

        /// <summary>
        /// Produces "Name: number" strings for Swagger enum descriptions. For example, an enum
        /// backed by byte with Red = 1 and Blue = 2 yields ["Red: 1", "Blue: 2"].
        /// </summary>
        [NotNull]
        protected string[] FormatEnum<TEnum>()
            where TEnum : struct
        {
            var tEnumType = typeof(TEnum);
            var enumBaseType = Enum.GetUnderlyingType(tEnumType);
            var enumNames = Enum.GetNames(tEnumType);
            // GetNames and GetValues return their entries in the same value order, so index i
            // pairs each name with its own value.
            var enumValues = Enum.GetValues(tEnumType);
            var enumSufficientInfo = new string[enumNames.Length];
            for (var i = 0; i < enumNames.Length; i++)
            {
                // Converting the boxed enum to its underlying type makes the interpolation print
                // the number, not the member name again.
                var enumVal = Convert.ChangeType(enumValues.GetValue(i), enumBaseType);
                enumSufficientInfo[i] = $"{enumNames[i]}: {enumVal}";
            }

            return enumSufficientInfo;
        }
    }
}
