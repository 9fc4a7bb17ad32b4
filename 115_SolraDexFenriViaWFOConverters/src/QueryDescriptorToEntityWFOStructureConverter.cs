using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.AlyCE.Services;

namespace SolraDex.FenriVia.WFO.Converters
{
    /// <summary>
    /// Classe di conversione dall'albero dei tipi degli oggetti all'albero di tipo XML di una <see cref="EntityWFOConvertionInformations"/>
    /// </summary>
    public class QueryDescriptorToEntityWFOStructureConverter : IStructureConverter
    {
        /// <summary>
        /// WFO type names written into TIPO elements; EntityType also serves as the element name
        /// for each entry in ConvertToStructureList and as the entity child of each event.
        /// </summary>
        private const string DecimalType = "decimal";
        private const string LongType = "long";
        private const string IntegerType = "integer";
        private const string StringType = "string";
        private const string DateType = "date";
        private const string BooleanType = "boolean";
        private const string EntityType = "entita";
        private const string ListType = "list";
        /// <summary>
        /// Logger resolved once, when the type is initialised, and used for warnings while building
        /// ROWS sections.
        /// </summary>
        private static readonly ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

        /// <summary>
        /// Converte una classe di tipo <see cref="QueryDescriptor" /> in XML Document.
        /// </summary>
        /// <param name="query">L'oggetto da convertire.</param>
        /// <param name="entityInfos">The entity informations.</param>
        /// <returns>La rappresentazione XML dell'oggetto di input.</returns>
        public XDocument ConvertToStructure(QueryDescriptor query, EntityWFOConvertionInformations entityInfos = null)
        {
            // The root element's tipo attribute is the query's default description, and the same
            // value is later passed on as the WFO entity name when state lists are built.
            var xEntity = new XElement("ENTITA", new XAttribute("tipo", query.Descriptions.Default));

            // Sections are appended in this order, so the document always has CHIAVE, then VALORI,
            // then zero or more ROWS elements.
            CreateKeysSection(xEntity, query, entityInfos);
            CreateValuesSection(xEntity, query, entityInfos);
            CreateRowsSection(xEntity, query, entityInfos);

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"),
                                          xEntity);
        }

        /// <summary>
        /// Writes one ATTRIBUTO per key property of the root entity that is mapped to the database.
        /// Key types are converted without range handling, so a key never becomes a list.
        /// </summary>
        private void CreateKeysSection(XElement xEntity, QueryDescriptor query, EntityWFOConvertionInformations entityInfos)
        {
            var keys = new XElement("CHIAVE");
            // Only properties that are both keys and DB-mapped qualify; an entity with no such
            // property yields an empty CHIAVE element.
            var keyProperties = from p in query.Root.EntityDescriptor.Properties where p.IsKey && p.IsDBMapped select p;

            foreach (var keyProperty in keyProperties)
            {
                // Key names are built as EntityName_PropertyName, so a property Id on an entity
                // Ordine becomes Ordine_Id, and the ReadOnlyAlias lookup must use that same form.
                var attributeName = string.Format("{0}_{1}", query.Root.EntityName, keyProperty.PropertyName);
                var xAttribute = new XElement("ATTRIBUTO");

                xAttribute.Add(new XElement("NOME", attributeName));
                xAttribute.Add(new XElement("TIPO", this.ConvertToWFOType(keyProperty)));

                var dimensions = this.ConvertToWFODimensions(keyProperty);

                // Unlike the other sections, a dimension of "0" is written here as-is; only a null
                // or empty dimension produces an empty DIMENSIONE.
                if (string.IsNullOrEmpty(dimensions))
                {
                    xAttribute.Add(new XElement("DIMENSIONE"));
                }
                else
                {
                    xAttribute.Add(new XElement("DIMENSIONE", dimensions));
                }

                // READ_ONLY is emitted only when the caller listed this key name; with no
                // conversion informations, no key is marked.
                if (entityInfos != null && entityInfos.ReadOnlyAlias.Contains(attributeName))
                {
                    xAttribute.Add(new XElement("READ_ONLY", "true"));
                }

                keys.Add(xAttribute);
            }

            xEntity.Add(keys);
        }

        /// <summary>
        /// Fills VALORI in three passes. First the root keys are written again, this time with
        /// labels and always read-only. Next, each select element goes through CreateAttributeNode.
        /// Last come the extra root properties supplied by the caller.
        /// </summary>
        private void CreateValuesSection(XElement xEntity, QueryDescriptor query, EntityWFOConvertionInformations entityInfos)
        {
            var xValues = new XElement("VALORI");
            // Same key filter and EntityName_PropertyName naming as CreateKeysSection, so every
            // key appears in both sections under the same NOME.
            var keyProperties = from p in query.Root.EntityDescriptor.Properties where p.IsKey && p.IsDBMapped select p;
            foreach (var prop in keyProperties)
            {
                var attributeName = string.Format("{0}_{1}", query.Root.EntityName, prop.PropertyName);
                var xAttribute = new XElement("ATTRIBUTO");

                xAttribute.Add(new XElement("NOME", attributeName));
                xAttribute.Add(new XElement("LABEL", prop.Descriptions.Description));
                xAttribute.Add(new XElement("TIPO", this.ConvertToWFOType(prop)));

                var dimensions = this.ConvertToWFODimensions(prop);

                // A dimension of "0" is treated like a missing one and leaves DIMENSIONE empty.
                if (string.IsNullOrEmpty(dimensions) || dimensions.Equals("0"))
                {
                    xAttribute.Add(new XElement("DIMENSIONE"));
                }
                else
                {
                    xAttribute.Add(new XElement("DIMENSIONE", dimensions));
                }

                // Keys in VALORI are always read-only, whatever ReadOnlyAlias contains.
                xAttribute.Add(new XElement("READ_ONLY", "true"));

                xValues.Add(xAttribute);
            }

            // The collection is shared across the whole select list so that each related entity
            // produces at most one entity-typed attribute, even when several hidden key columns
            // point to it.
            var relationsDone = new RelationDescriptorCollection();
            var entityDescriptor = query.Root.EntityDescriptor;
            // CreateAttributeNode returns null for elements that belong elsewhere (root keys,
            // to-many relation columns, already handled relations), and those are skipped here.
            foreach (var selectElement in query.SelectList)
            {
                var xWFOAttributeNode = this.CreateAttributeNode(query.Descriptions.Default, selectElement, entityDescriptor, relationsDone, entityInfos);
                if (xWFOAttributeNode != null)
                {
                    xValues.Add(xWFOAttributeNode);
                }
            }

            // Extra properties come already typed from the caller, so their TIPO and Dimensions
            // are written without conversion.
            if (entityInfos != null)
            {
                foreach (var additionalRootProperty in entityInfos.AdditionalRootProperties)
                {
                    var xAttribute = new XElement("ATTRIBUTO");
                    xAttribute.Add(new XElement("NOME", additionalRootProperty.Name));
                    xAttribute.Add(new XElement("LABEL", additionalRootProperty.Label));
                    xAttribute.Add(new XElement("TIPO", additionalRootProperty.WFOType));

                    // Same rule as for keys: a null, empty or "0" dimension gives an empty
                    // DIMENSIONE.
                    if (string.IsNullOrEmpty(additionalRootProperty.Dimensions) || additionalRootProperty.Dimensions.Equals("0"))
                    {
                        xAttribute.Add(new XElement("DIMENSIONE"));
                    }
                    else
                    {
                        xAttribute.Add(new XElement("DIMENSIONE", additionalRootProperty.Dimensions));
                    }

                    // No null check is needed on entityInfos here, because this block is only
                    // reached when it is non-null.
                    if (entityInfos.ReadOnlyAlias.Contains(additionalRootProperty.Name))
                    {
                        xAttribute.Add(new XElement("READ_ONLY", "true"));
                    }

                    xValues.Add(xAttribute);
                }
            }
            
            xEntity.Add(xValues);
        }

        /// <summary>
        /// Turns one select element into a VALORI ATTRIBUTO, or returns null when the element is
        /// handled elsewhere. The decision rests on the alias with its first segment removed: the
        /// state column, hidden keys of related entities, to-many relation columns, root keys and
        /// ordinary properties each take a different path.
        /// </summary>
        private XElement CreateAttributeNode(
            string wfoEntityName, 
            QueryDescriptorSelectElement element,
            IEntityDescriptor entityDescriptor,
            IRelationDescriptorCollection relationsDone,
            EntityWFOConvertionInformations entityInfos)
        {
            var alias = element.Alias;
            // Removes everything up to and including the first underscore; with no underscore
            // IndexOf gives -1, so nothing is removed. For example, Root_Cliente_Id becomes
            // Cliente_Id.
            alias = alias.Remove(0, alias.IndexOf('_') + 1);

            // The current-state column becomes a list of the available WFO states instead of a
            // plain string.
            if (alias.Equals("StatoAttualeCO_Guid"))
            {
                var xAttribute = new XElement("ATTRIBUTO");
                xAttribute.Add(new XElement("NOME", element.Alias));
                // Single requires exactly one internal relation whose dependent entity is
                // StatoAttualeCO, and throws otherwise.
                var rel = entityDescriptor.InternalRelations.Single(r => r.DependentEntityDescriptor.EntityName.Equals("StatoAttualeCO"));
                xAttribute.Add(new XElement("LABEL", rel.Descriptions.Description));
                xAttribute.Add(new XElement("TIPO", ListType));
                xAttribute.Add(new XElement("DIMENSIONE"));

                var xvaloriDefault = new XElement("VALORI_DEFAULT");
                var manager = new StatoManagerWFO();
                // Available states are looked up for this WFO entity name, entity descriptor and
                // the caller's document type.
                var states = manager.GetAllAvailableWFOStructureStates(wfoEntityName, entityDescriptor, entityInfos.DocumentType);

                // A fixed first item with key 0 stands for "no state" and precedes the states
                // returned by the manager.
                xvaloriDefault.Add(new XElement(
                    "ITEM",
                    new XElement("DEFAULT_CHIAVE", 0),
                    new XElement("DEFAULT_VALORE", "Nessuno stato")));

                foreach (var state in states)
                {
                    xvaloriDefault.Add(new XElement(
                    "ITEM",
                    new XElement("DEFAULT_CHIAVE", state.Value),
                    new XElement("DEFAULT_VALORE", state.Description)));
                }

                xAttribute.Add(xvaloriDefault);

                return xAttribute;
            }

            // A hidden key column whose stripped alias still contains an underscore identifies a
            // related entity, and becomes a single entity-typed attribute instead of a scalar.
            if (alias.Contains('_') && element.Hidden && element.Node.PropertyDescriptor.IsKey)
            {
                var splits = alias.Split('_');
                IRelationDescriptor rel;
                // Three or more segments, as in Testata_Cliente_Id, mean the relation is reached
                // through an intermediate entity: the first segment selects a single-multiplicity
                // internal relation of the root, and the second selects an external relation of
                // that relation's dependent entity.
                if (splits.Length > 2)
                {
                    // SingleOrDefault gives null when no relation matches, and throws if more than
                    // one matches the navigation name.
                    rel = entityDescriptor.InternalRelations.SingleOrDefault(r => r.IsSingleMultiplicity() && r.PrincipalNavigationPropertyName.Equals(splits[0]));
                    if (rel != null)
                    {
                        // unroll next level
                        rel =
                            rel.DependentEntityDescriptor.ExternalRelations.SingleOrDefault(
                                r => r.PrincipalNavigationPropertyName.Equals(splits[1]));
                    }
                }
                else
                {
                    // Two segments, as in Cliente_Id, name an external relation of the root
                    // directly.
                    rel =
                        entityDescriptor.ExternalRelations.SingleOrDefault(
                            r => r.PrincipalNavigationPropertyName.Equals(splits[0]));

                }

                // If the relation is missing or was already emitted, no branch returns here and
                // the method falls through to the final return null.
                if (rel != null && !relationsDone.Contains(rel))
                {
                    var xAttribute = new XElement("ATTRIBUTO");
                    xAttribute.Add(new XElement("NOME", element.Alias));
                    xAttribute.Add(new XElement("LABEL", rel.Descriptions.Description));
                    xAttribute.Add(new XElement("TIPO", EntityType));

                    // Entity-typed attributes need a schema from the caller, keyed by the full,
                    // unstripped alias; without one, conversion stops with an exception.
                    if (entityInfos == null || !entityInfos.AliasAndSchemas.ContainsKey(element.Alias))
                    {
                        throw new InvalidOperationException(string.Format("Schema non indicato per questo alias entità {0}", element.Alias));
                    }

                    var entitySchema = entityInfos.AliasAndSchemas[element.Alias];

                    xAttribute.Add(new XElement("NOME_TIPO", entitySchema));

                    xAttribute.Add(new XElement("DIMENSIONE"));
                    // Recorded so later hidden key columns of the same relation, such as a second
                    // part of a composite key, do not add a duplicate attribute.
                    relationsDone.Add(rel);

                    return xAttribute;
                }
            }
            else
            {
                // Columns reached through a to-many internal relation are left out of VALORI,
                // because CreateRowsSection places them inside ROWS.
                if (alias.Contains('_'))
                {
                    var splits = alias.Split('_');
                    // Only the first segment is compared, against internal relations whose
                    // dependent multiplicity is "*".
                    var rel = entityDescriptor.InternalRelations.SingleOrDefault(r => r.DependentMultiplicity.Equals("*") && r.PrincipalNavigationPropertyName.Equals(splits[0]));
                    if (rel != null)
                    {
                        // When the first segment names no to-many relation, execution continues
                        // below and the element is written as an ordinary attribute.
                        return null;
                    }
                }
                else if (element.Node.PropertyDescriptor.IsKey)
                {
                    // Root key columns without an underscore are skipped, because
                    // CreateValuesSection already wrote every root key.
                    return null;
                }

                var descriptor = element.Node.PropertyDescriptor;
                var xAttribute = new XElement("ATTRIBUTO");

                xAttribute.Add(new XElement("NOME", element.Alias));
                xAttribute.Add(new XElement("LABEL", element.Node.Description));

                // Range handling is enabled here, so a property backed by a value range becomes a
                // list.
                var wfoType = this.ConvertToWFOType(descriptor, true);
                xAttribute.Add(new XElement("TIPO", wfoType));

                var dimensions = this.ConvertToWFODimensions(descriptor);
                // Lists never carry a dimension, even though ConvertToWFODimensions computes one
                // from the underlying type.
                if (string.IsNullOrEmpty(dimensions) || wfoType.Equals(ListType) || dimensions.Equals("0"))
                {
                    xAttribute.Add(new XElement("DIMENSIONE"));
                }
                else
                {
                    xAttribute.Add(new XElement("DIMENSIONE", dimensions));
                }

                // For lists, each range value becomes an ITEM pair of key and description, in the
                // order the range collection returns them.
                if (wfoType.Equals(ListType))
                {
                    var xvaloriDefault = new XElement("VALORI_DEFAULT");
                    // The range is looked up by the name stored in the property's domain
                    // information.
                    var values = FrameworkServices.DescriptorProvider.GetRangeValueCollection(descriptor.PropertyDomainInfo.RangeName);

                    foreach (RangeValueItem item in values)
                    {
                        xvaloriDefault.Add(new XElement(
                            "ITEM",
                            new XElement("DEFAULT_CHIAVE", item.Value),
                            new XElement("DEFAULT_VALORE", item.Description)));
                    }

                    xAttribute.Add(xvaloriDefault);
                }

                // Read-only marking follows the caller's list of full aliases.
                if (entityInfos != null && entityInfos.ReadOnlyAlias.Contains(element.Alias))
                {
                    xAttribute.Add(new XElement("READ_ONLY", "true"));
                }

                return xAttribute;
            }

            // Reached only by hidden related-entity keys whose relation was not found or was
            // already emitted.
            return null;
        }

        /// <summary>
        /// Groups the select elements that go through a to-many internal relation into one ROWS
        /// element per relation. Each ROWS holds a NOME_ROWS attribute followed by a single ROW
        /// whose COLUMN children describe that relation's fields.
        /// </summary>
        private void CreateRowsSection(XElement xEntity, QueryDescriptor query, EntityWFOConvertionInformations entityInfos)
        {
            // rels tracks to-many relations that already have a ROWS element; relExternals tracks
            // related entities already written as entity-typed columns, across all ROWS.
            IRelationDescriptorCollection rels = new RelationDescriptorCollection();
            IRelationDescriptorCollection relExternals = new RelationDescriptorCollection();
            var principalEntityDescriptor = query.Root.EntityDescriptor;

            var xRows = new XElement("ROWS");
            // Columns are always appended to the ROW of the most recently opened relation, so each
            // relation's elements are expected to sit together in the select list.
            XElement xRow = null;
            foreach (var element in query.SelectList)
            {
                var alias = element.Alias;
                // Same first-segment removal as in CreateAttributeNode; an alias without an
                // underscore after it is not a relation column and is ignored.
                alias = alias.Remove(0, alias.IndexOf('_') + 1);
                if (alias.Contains('_'))
                {
                    var splits = alias.Split('_');

                    // The first remaining segment must name an internal relation with dependent
                    // multiplicity "*".
                    var rel =
                        principalEntityDescriptor.InternalRelations.SingleOrDefault(
                            r => string.Equals(r.DependentMultiplicity, "*") && r.PrincipalNavigationPropertyName.Equals(splits[0]));

                    // Meeting a new relation closes the previous ROWS (if it has content) and
                    // opens a fresh one for this relation.
                    if (rel != null && !rels.Contains(rel))
                    {
                        // The initial ROWS created before the loop is empty, so it is discarded
                        // the first time a relation opens.
                        if (xRows.HasElements)
                        {
                            xEntity.Add(xRows);
                        }

                        xRows = new XElement("ROWS");
                        xRow = new XElement("ROW");
                        var xAttribute = new XElement("ATTRIBUTO");
                        xAttribute.Add(new XElement("NOME", "NOME_ROWS"));
                        xAttribute.Add(new XElement("LABEL", rel.Descriptions.Description));
                        xAttribute.Add(new XElement("TIPO", StringType));
                        // VALORE holds the alias of the first select element found for this
                        // relation.
                        xAttribute.Add(new XElement("VALORE", element.Alias));

                        xRows.Add(xAttribute);
                        xRows.Add(xRow);

                        var entityName = rel.DependentEntityDescriptor.Properties.First(p => p.IsDBMapped)
                            .PropertyDBMapDescriptor.TableName;

                        // Marks the relation as opened so that its later elements reuse the
                        // current ROW instead of starting a new ROWS.
                        rels.Add(rel);
                    }

                    // Every element of a to-many relation, including the first, becomes a column
                    // of the current ROW.
                    if (rel != null)
                    {
                        var valDescriptor = element.Node.PropertyDescriptor;
                        var xColumn = new XElement("COLUMN");

                        // Drops the relation segment as well, so Root_Righe_Articolo_Id becomes
                        // Articolo_Id here.
                        alias = alias.Remove(0, alias.IndexOf('_') + 1);

                        // A hidden key whose remaining alias still has an underscore points to an
                        // entity related to the row entity, not to a plain row field.
                        if (alias.Contains('_') && element.Hidden &&
                            element.Node.PropertyDescriptor.IsKey)
                        {
                            // l'elemento è la chiave di una relazione N:M è hidden, quindi devo accedere ai dati della relazione "contenitore"
                            if (alias.Contains("StatoAttualeCO_Guid"))
                            {
                                // The state column of a row entity is written as a plain string of
                                // size 50 and does not go through the entity-typed branch below.
                                var statoAttualeRel = rel.DependentEntityDescriptor.InternalRelations.Single(r => r.DependentEntityDescriptor.EntityName.Equals("StatoAttualeCO"));
                                if (statoAttualeRel == null)
                                {
                                    if (Logger.IsWarnEnabled())
                                    {
                                        Logger.Warn("L'entità {0} non ha alcuna relazione a StatoAttuale", rel.PrincipalEntityDescriptor.EntityName);
                                    }
                                    continue;
                                }

                                xColumn.Add(new XElement("NOME", element.Alias));
                                xColumn.Add(new XElement("LABEL", statoAttualeRel.Descriptions.Description));
                                xColumn.Add(new XElement("TIPO", StringType));
                                xColumn.Add(new XElement("DIMENSIONE", "50"));
                                xRow.Add(xColumn);
                                continue;
                            }

                            // The first remaining segment names an external relation of the row
                            // entity, as in Articolo for Articolo_Id.
                            var internalSplits = alias.Split('_');

                            var relExt = rel.DependentEntityDescriptor.ExternalRelations.SingleOrDefault(
                                r => r.PrincipalNavigationPropertyName.Equals(internalSplits[0]));
                            // If the related entity was already written, or no relation matches,
                            // the column stays empty and is dropped by the HasElements check
                            // below.
                            if (relExt != null && !relExternals.Contains(relExt))
                            {
                                xColumn.Add(new XElement("NOME", element.Alias));
                                xColumn.Add(new XElement("LABEL", relExt.Descriptions.Description));
                                xColumn.Add(new XElement("TIPO", EntityType));

                                // entityInfos is dereferenced without a null check here, so ROWS
                                // with related-entity keys need the conversion informations and a
                                // schema for the full alias.
                                if (!entityInfos.AliasAndSchemas.ContainsKey(element.Alias))
                                {
                                    throw new InvalidOperationException(string.Format("Schema non indicato per questo alias entità {0}", element.Alias));
                                }

                                var entitySchema = entityInfos.AliasAndSchemas[element.Alias];

                                xColumn.Add(new XElement("NOME_TIPO", entitySchema));

                                relExternals.Add(relExt);
                            }
                        }
                        else
                        {
                            // Ordinary row fields use the same type, list and dimension rules as
                            // ordinary VALORI attributes, except that no VALORI_DEFAULT items are
                            // added.
                            xColumn.Add(new XElement("NOME", element.Alias));
                            xColumn.Add(new XElement("LABEL", element.Node.Description));
                            xColumn.Add(new XElement("TIPO", this.ConvertToWFOType(valDescriptor, true)));

                            var dimensions = this.ConvertToWFODimensions(valDescriptor);
                            if (string.IsNullOrEmpty(dimensions) || dimensions.Equals("0"))
                            {
                                xColumn.Add(new XElement("DIMENSIONE"));
                            }
                            else
                            {
                                xColumn.Add(new XElement("DIMENSIONE", dimensions));
                            }
                        }

                        // Only columns that received content are added to the row.
                        if (xColumn.HasElements)
                        {
                            xRow.Add(xColumn);
                        }
                    }
                }
            }

            // Appends the last opened ROWS, which the loop itself only adds when a further
            // relation starts.
            if (xRows.HasElements)
            {
                xEntity.Add(xRows);
            }
        }

        /// <summary>
        /// Returns the size string for a property, based on its type without range handling.
        /// Strings and integer types use MaxLength; decimals combine precision and scale, so
        /// MaxLength 18 and Scale 2 give "18+2". Dates and booleans have no size.
        /// </summary>
        private string ConvertToWFODimensions(IPropertyDescriptor prop)
        {
            var converted = this.ConvertToWFOType(prop);
            switch (converted)
            {
                case StringType:
                case IntegerType:
                case LongType:
                    // MaxLength is written as-is, so a zero value yields "0", which most callers
                    // then turn into an empty DIMENSIONE.
                    return prop.PropertyDomainInfo.MaxLength.ToString();

                case DecimalType:
                    var maxLength = prop.PropertyDomainInfo.MaxLength.ToString();
                    var scale = prop.PropertyDomainInfo.Scale.ToString();

                    return string.Format("{0}+{1}", maxLength, scale);
                case DateType:
                case BooleanType:
                case ListType:
                    // Dates, booleans and lists return an empty string, which every caller writes
                    // as an empty DIMENSIONE.
                    return string.Empty;
            }

            throw new ArgumentOutOfRangeException("type");
        }

        /// <summary>
        /// Maps the CLR type name stored in the property's domain information to a WFO type string.
        /// With handleRange set, a range-valued property becomes a list whatever its underlying
        /// type.
        /// </summary>
        private string ConvertToWFOType(IPropertyDescriptor propertyDescriptor, bool handleRange = false)
        {
            string ret = string.Empty;

            // The match is on the full type name string, so only the listed framework types are
            // accepted, and any other type name throws.
            switch (propertyDescriptor.PropertyDomainInfo.SystemTypeName)
            {
                // Guids are carried as strings.
                case "System.String":
                case "System.Guid":
                    ret = StringType;
                    break;
                case "System.Int32":
                case "System.Int16":
                case "System.Byte":
                    ret = IntegerType;
                    break;
                case "System.Int64":
                    ret = LongType;
                    break;
                case "System.Decimal":
                case "System.Double":
                case "System.Single":
                    ret = DecimalType;
                    break;
                case "System.DateTime":
                    ret = DateType;
                    break;
                case "System.Boolean":
                    ret = BooleanType;
                    break;
                default:
                    throw new ArgumentOutOfRangeException(
                        string.Format("systemTypeName {0} not handled", propertyDescriptor.PropertyDomainInfo.SystemTypeName));
            }

            // Range handling runs after the type switch, so an unsupported underlying type still
            // throws even for a range-valued property.
            if (handleRange && propertyDescriptor.IsRangeValue)
            {
                ret = ListType;
            }

            return ret;
        }

        /// <summary>
        /// Wraps each entity structure in an entita element under configurazione/lista_entita, with
        /// its classification, type and definition.
        /// </summary>
        public XDocument ConvertToStructureList(IEnumerable<EntityStructure> structures)
        {
            var config = new XElement("configurazione");
            var list = new XElement("lista_entita");
            foreach (var structure in structures)
            {
                // The definition is turned into text and stored in a CDATA section, so it is
                // carried as a single string rather than as nested XML nodes.
                var original = structure.Definition.ToStringWithDeclaration();
                var item = new XElement(
                    EntityType, 
                    new XElement("classificazione", structure.Classification),
                    new XElement("tipo", structure.Type),
                    new XElement("definizione", new XCData(original)));
                list.Add(item);
            }

            config.Add(list);

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), config);
        }

        /// <summary>
        /// Lists application events as evento elements, each with its name and entity name.
        /// </summary>
        public XDocument ConvertToApplicationEventsList(IEnumerable<ApplicationEvent> events)
        {
            var config = new XElement("configurazione");
            var list = new XElement("lista_eventi");
            foreach (var structure in events)
            {
                var item = new XElement("evento",
                    new XElement("nome", structure.EventName),
                    new XElement(EntityType, structure.EntityName));
                list.Add(item);
            }

            config.Add(list);

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), config);
        }

        /// <summary>
        /// Describes each application service with its name, optional entity type, URL, flags and
        /// input and output parameters.
        /// </summary>
        public XDocument ConvertToApplicationServicesList(IEnumerable<ApplicationService> services)
        {
            var config = new XElement("configurazione");
            var list = new XElement("servizi");
            foreach (var service in services)
            {
                var xinputs = new XElement("parametri_input");
                // A null parameter list still produces an empty parametri_input element, and the
                // same holds for outputs below.
                if (service.InputParameters != null)
                {
                    foreach (var parameter in service.InputParameters)
                    {
                        var item = new XElement("parametro", 
                            new XElement("nome", parameter.Name), 
                            new XElement("tipo", parameter.Type), 
                            new XElement("required", parameter.Required),
                            new XElement("verso", "input"));
                        // Input parameters carry a required flag and direction input; output
                        // parameters have no required flag and use direction output.
                        xinputs.Add(item);
                    }   
                }

                var xoutputs = new XElement("parametri_output");
                if (service.OutputParameters != null)
                {
                    foreach (var parameter in service.OutputParameters)
                    {
                        var item = new XElement("parametro",
                            new XElement("nome", parameter.Name),
                            new XElement("tipo", parameter.Type), 
                            new XElement("verso", "output"));
                        xoutputs.Add(item);
                    }
                }

                var serv = new XElement("servizio", new XElement("nome", service.Name));
                // entitaTipo is omitted when the entity name is null, empty or the literal
                // "noentity".
                if (!string.IsNullOrEmpty(service.EntityName) && !"noentity".Equals(service.EntityName))
                {
                    serv.Add(new XElement("entitaTipo", service.EntityName));
                }

                // The boolean flags are written explicitly as lowercase "true" or "false".
                serv.Add(new XElement("url", service.Url), 
                         new XElement("batch", service.Batch ? "true" : "false"),
                         new XElement("inviaEvento", service.SendEvents ? "true" : "false"), 
                         xinputs, 
                         xoutputs);
                list.Add(serv);
            }

            config.Add(list);

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), config);
        }

        /// <summary>
        /// Rebuilds the VALORI entry for one select element, using the same rules as
        /// ConvertToStructure, inside a minimal ENTITA document.
        /// </summary>
        public XDocument GetAttributeStructure(QueryDescriptor query, EntityWFOConvertionInformations infos, string attributeName)
        {
            var xValues = new XElement("VALORI");
            // xValues is attached before it is filled; it had no parent, so the attached node is
            // the same instance and later additions appear in the result.
            var xEntity = new XElement("ENTITA", new XAttribute("tipo", query.Descriptions.Default), xValues);
            // The lookup compares the full alias, including its first segment.
            var element = query.SelectList.FirstOrDefault(e => e.Alias.Equals(attributeName));
            if (element != null)
            {
                // A fresh relation collection is used, so a related entity is never suppressed as
                // already emitted when a single attribute is requested.
                var xWFOAttributeNode = this.CreateAttributeNode(query.Descriptions.Default, element, query.Root.EntityDescriptor, new RelationDescriptorCollection(), infos);
                if (xWFOAttributeNode != null)
                {
                    xValues.Add(xWFOAttributeNode);
                }
            }
            else
            {
                // An unknown alias only logs a warning, and the returned document then has an
                // empty VALORI.
                if (FrameworkServices.Logger.IsWarnEnabled())
                {
                    FrameworkServices.Logger.Warn("GetAttributeStructure attribute {0} not found!", attributeName);
                }
            }

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), xEntity);
        }
    }
}
