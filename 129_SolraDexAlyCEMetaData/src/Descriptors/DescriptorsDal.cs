/*
 * Reads business-object and entity metadata from the framework's FW_META_BIZ, FW_ENTITY_* and
 * relation tables with Dapper and turns the rows into descriptor objects. Each method that queries
 * directly wraps a connection from the current server session for the length of that call, so the
 * methods keep no connection state between calls and need no call order. Lookups by biz name or
 * root entity go to a new MetadataDescriptorMapper, which is given this instance and the
 * application info taken at construction. GetBizDescriptors calls back into
 * FindDescriptorsFromRootEntityName for every biz row. FindAllEntities can deepen each entity
 * through FillEntity, and GetPropertyDescriptorFromDbField maps a column name back to one property
 * descriptor with its domain rules and thesaurus texts.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;

using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.Messages;

using Dapper;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// DAL dei Descrittori
    /// </summary>
    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        /// <summary>
        /// Prefisso usato per l'Attributo Esteso.
        /// </summary>
        private const string AttributiEstesiRangevaluePrefix = "AttributiEstesi";
        /// <summary>
        /// Istanza di IApplicationInfo.
        /// NOTA: È readonly e inizializzata in costruttore.
        /// </summary>
        private readonly IApplicationInfo _appInfo;

        /// <summary>
        /// Inizializza una nuova istanza di DescriptorsDal.
        /// </summary>
        public DescriptorsDal()
        {
            // The application info is read once here and then handed to every
            // MetadataDescriptorMapper this instance creates, so all mappers built by one DAL
            // share the same value.
            this._appInfo = ApplicationFactory.AlyanteApplication;
        }

        /// <summary>
        /// Recupera la lista di tutti i BizDescriptors.
        /// </summary>
        /// <returns>Una lista di BizDescriptor.</returns>
        public IList<BizDescriptor> GetBizDescriptors()
        {
            // The wrapped connection is disposed when the block ends, after the list has been
            // built, including the root-entity lookups made inside the loop.
            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string GET_BIZ_STATEMENT = @"
SELECT 
    [BizName]
   ,[EmbeddedBizType]
   ,[RootEntityName]
FROM [FW_META_BIZ] 
WHERE [IsRemoved] = 0;";
                // Only non-removed rows are read; BaseClassName and ComponentName are not
                // selected, so the descriptors built below leave them at their defaults.
                var metaBizs =
                    wci.Connection.Query<MetaBiz>(GET_BIZ_STATEMENT).ToList();

                var bizs = new List<BizDescriptor>();
                // Each row resolves its root entity through FindDescriptorsFromRootEntityName. A
                // row whose RootEntityName is null or empty makes that method throw
                // ArgumentNullException, which ends the whole call instead of skipping the row.
                foreach (var metaBiz in metaBizs)
                {
                    // EmbeddedBizType is cast straight from its stored number to the enum without
                    // a range check, so a number with no matching member is kept as a raw enum
                    // value.
                    bizs.Add(new BizDescriptor
                    {
                        BizName = metaBiz.BizName,
                        EmbeddedBizType = (EmbeddedBizTypeEnum)metaBiz.EmbeddedBizType,
                        EntityRoot = (EntityDescriptor)this.FindDescriptorsFromRootEntityName(metaBiz.RootEntityName)
                    });
                }

                return bizs;
            }
        }

        /// <summary>
        /// Recupera la lista di tutti i BizDescriptors.
        /// </summary>
        /// <param name="componentName">Il nome del componente.</param>
        /// <returns>Una lista di BizDescriptor.</returns>
        public IList<BizDescriptor> GetBizDescriptors(string componentName)
        {
            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // Same query as the parameterless overload, filtered to one component and also
                // returning BaseClassName and ComponentName.
                const string GET_BIZ_STATEMENT = @"
SELECT 
    [BizName]
   ,[EmbeddedBizType]
   ,[RootEntityName]
   ,[BaseClassName]
   ,[ComponentName]
FROM [FW_META_BIZ] 
WHERE [IsRemoved] = 0 AND [ComponentName] = @componentName;";
                // Dapper binds the anonymous object's componentName member to the @componentName
                // parameter by name.
                var metaBizs =
                    wci.Connection.Query<MetaBiz>(GET_BIZ_STATEMENT, new { componentName }).ToList();

                var bizs = new List<BizDescriptor>();
                foreach (var metaBiz in metaBizs)
                {
                    // Unlike the other overload, BaseClassName and ComponentName are copied here
                    // because this query selects them.
                    bizs.Add(new BizDescriptor
                    {
                        BizName = metaBiz.BizName,
                        EmbeddedBizType = (EmbeddedBizTypeEnum)metaBiz.EmbeddedBizType,
                        EntityRoot = (EntityDescriptor)this.FindDescriptorsFromRootEntityName(metaBiz.RootEntityName),
                        BaseClassName = metaBiz .BaseClassName,
                        ComponentName = metaBiz.ComponentName
                    });
                }

                return bizs;
            }
        }

        /// <summary>
        /// Recupera la lista di tutte le entità
        /// </summary>
        /// <returns>List di entità</returns>
        public IList<EntityDescriptor> RetrieveEntityNames()
        {
            // The parameterless form never fills entities, so callers get names and header data
            // only.
            return RetrieveEntityNames(false);
        }

        /// <summary>
        /// Recupera la lista di tutte le entità
        /// </summary>
        /// <param name="fillEntities">Riempie o meno l'elenco di entità.</param>
        /// <returns>List di entità</returns>
        public IList<EntityDescriptor> RetrieveEntityNames(bool fillEntities)
        {
            // A new mapper is built on every call, receiving this instance, which is also the
            // IDescriptorLoader and IThesaurusProvider, together with the stored application info.
            var mapper = new MetadataDescriptorMapper(this, this._appInfo);
            return mapper.GetAllEntities(fillEntities);
        }

        /// <summary>
        /// Recupera gli MetaEntity
        /// </summary>
        /// <param name="fillEntities">Riempie o meno l'elenco di entità.</param>
        /// <returns>List di MetaEntity</returns>
        public IEnumerable<MetaEntity> FindAllEntities(bool fillEntities)
        {
            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // BaseEntity and BizName are aliased so that Dapper, which matches columns to
                // members by name, fills the BaseEntityName and CertainlyBizName properties of
                // MetaEntity.
                const string GET_ALL_ENTITIES = @"
SELECT
     [EntityName]
    ,[HierarchyType]
    ,[BaseEntity] AS BaseEntityName
    ,[BizName] AS CertainlyBizName
    ,[ExtendedAttributesType]
    ,[IsRemoved]
    ,[TPHPropertyName]
    ,[TPHDiscriminatorValue]
    ,[EmbeddedEntityType]
    ,[ShortDescriptionId] 
    ,[DescriptionId] 
    ,[InfoLineId] 
FROM [FW_ENTITY_DEFINITION]         
WHERE [IsRemoved] = 0;";

                var allEntities =
                    wci.Connection.Query<MetaEntity>(GET_ALL_ENTITIES).ToList();

                // With fillEntities false the header rows are returned as read. With true, every
                // entity is filled in turn, and each fill opens its own wrapped connection and
                // runs one seven-statement batch plus one extra query per external relation that
                // has a DeserializationName. For example, 10 entities with 2 such relations each
                // cost 10 batches and 20 extra queries.
                if (!fillEntities)
                {
                    return allEntities;
                }
                else
                {
                    foreach (var entity in allEntities)
                    {
                        this.FillEntity(entity);
                    }

                    return allEntities;
                }
            }
        }

        /// <summary>
        /// Fills the element, relation and deserialization-level collections of one entity in place
        /// from its EntityName; a null entity is ignored without error.
        /// </summary>
        private void FillEntity(MetaEntity entity)
        {
            if (entity == null)
            {
                return;
            }

            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var connection = wci.Connection;

                // Seven statements sent as one batch, all keyed on the same entity: elements,
                // column maps, internal relations and their properties, external relations and
                // their properties, then the deserialization levels this entity declares.
                // Relations are read only where the entity is the principal side.
                const string GET_ENTITY_ELEMENTS = @"
SELECT 
     [EntityName]
    ,[PropertyName]
    ,[PropertyType]
    ,[IsEntityKey]
    ,[GetterModifier]
    ,[SetterModifier]
    ,[NumOrder]
    ,[Mandatory]
    ,[DefaultValue]
    ,[MaxLength]
    ,[Scale]
    ,[ComparableToZero]
    ,[StringCaseType]
    ,[AllowedChars]
    ,[IsRemoved]
    ,[IsDescription]
    ,[VersionTs]
    ,[RangeName]
    ,[AutoFillChar]
    ,[AutoTrimMode]
    ,[GEType]
    ,[ConcurencyStrategy]
    ,[CurrencyLink]
    ,[EntityCurrencyPath]
    ,[MinValue]
    ,[MaxValue]
    ,[ShortDescriptionId]
    ,[DescriptionId]   
    ,[InfoLineId] 
FROM [FW_ENTITY_ELEMENT]
WHERE [EntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT 
     [EntityName]
    ,[PropertyName]
    ,[TableName]
    ,[FieldName]
    ,[PrimaryKey]
    ,[AllowNull]
    ,[IsRemoved]
    ,[TypeName]
    ,[VersionTs]
    ,[FieldStoreType]
FROM [FW_ENTITY_MAP] 
WHERE [EntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT 
     [PrincipalEntityName]
    ,[DependentEntityName]
    ,[InternalRelationName]
    ,[PrincipalMultiplicity]
    ,[DependentMultiplicity]
    ,[PrincipalNavigationPropertyName]
    ,[ParentNavigationPropertyName]
    ,[IsRemoved]
    ,[IsFreeExtension]
    ,[ExcludeForeignKeyOnEntity]
    ,[PrincipalNavigationPropertyGetterModifier]
    ,[PrincipalNavigationPropertySetterModifier]
    ,[ParentNavigationPropertySetterModifier]
    ,[ParentNavigationPropertyGetterModifier]
    ,[ShortDescriptionId]   
    ,[DescriptionId]
    ,[InfoLineId] 
FROM [FW_ENTITY_INTERNAL_RELATIONS] 
WHERE [PrincipalEntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT 
     [PrincipalEntityName]
    ,[DependentEntityName]
    ,[InternalRelationName]
    ,[PrincipalPropertyName]
    ,[DependentPropertyName]
    ,[IsRemoved]
    ,[VersionTs]
FROM [FW_INTERNAL_RELATIONS_PROPS] 
WHERE [PrincipalEntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT 
     [PrincipalEntityName]
    ,[ExternalEntityName]
    ,[ExternalRelationName]
    ,[ExternalBizHandlerName]
    ,[Multiplicity]
    ,[IsRemoved]
    ,[IsTyped]
    ,[PrincipalNavigationPropertyName]
    ,[IsFreeExtension]
    ,[VersionTs]
    ,[ExternalNavigationPropertyGetterModifier]
    ,[ExternalNavigationPropertySetterModifier]
    ,[DeserializationName]
    ,[TypeName]
    ,[ExternalNotDBMapped]
    ,[ShortDescriptionId]
    ,[DescriptionId]
    ,[InfoLineId] 
FROM [FW_ENTITY_EXTERNAL_RELATIONS] 
WHERE [PrincipalEntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT
     [PrincipalEntityName]
    ,[ExternalEntityName]
    ,[ExternalRelationName]
    ,[PrincipalPropertyName]
    ,[ExternalPropertyName]
    ,[IsRemoved]
    ,[VersionTs]
FROM [FW_EXTERNAL_RELATIONS_PROPS] 
WHERE [PrincipalEntityName] = @entityName 
AND [IsRemoved] = 0;

SELECT 
     [EntityName]
    ,[DeserializationName]
    ,[DeserializationLevel]
    ,[VersionTs]
FROM [FW_ENTITY_DLEVEL] 
WHERE [EntityName] = @entityName AND [IsRemoved] = 0;";
            
                // The grid reader returns result sets in statement order, so the Read calls below
                // must stay in the same order as the SELECTs above.
                var gridReader = connection.QueryMultiple(
                    GET_ENTITY_ELEMENTS,
                    new { entityName = entity.EntityName });

                try
                {
                    // Every set is copied into a list before any linking starts, and before the
                    // nested query below runs on the same connection.
                    var entityElements = gridReader.Read<MetaEntityElement>().ToList();
                    var entityMaps = gridReader.Read<MetaEntityMap>().ToList();
                    var internalRelations = gridReader.Read<MetaInternalRelation>().ToList();
                    var internalRelationsProps = gridReader.Read<MetaInternalRelationProperty>().ToList();
                    var externalRelations = gridReader.Read<MetaExternalRelation>().ToList();
                    var externalRelationsProps = gridReader.Read<MetaExternalRelationProperty>().ToList();
                    var deserializationNames = gridReader.Read<MetaEntityDeserializationLevel>().ToList();
            
                    foreach (var item in entityElements)
                    {
                        // Each element gets the map row with the same PropertyName, compared
                        // ordinally and case-sensitively. If no map row matches, MetaEntityMap
                        // becomes null; if two match, SingleOrDefault throws
                        // InvalidOperationException.
                        item.MetaEntityMap = entityMaps
                            .SingleOrDefault(
                            d => string.Equals(d.PropertyName, item.PropertyName));
                    }

                    foreach (var item in internalRelations)
                    {
                        // Properties are grouped under their relation by exact
                        // InternalRelationName, so a relation with no property rows gets an empty
                        // list rather than null.
                        item.RelationProperties = internalRelationsProps.Where(
                            d => string.Equals(d.InternalRelationName, item.InternalRelationName)).ToList();
                    }

                    foreach (var item in externalRelations)
                    {
                        // External relation properties are grouped the same way, by exact
                        // ExternalRelationName, so an unmatched relation also gets an empty list.
                        item.RelationProperties = externalRelationsProps.Where(
                            d => string.Equals(d.ExternalRelationName, item.ExternalRelationName)).ToList();

                        var deserializationName = item.DeserializationName;
                        // Only relations that name a deserialization level trigger the extra
                        // query; a null or empty name leaves RelatedDLevel null.
                        if (!string.IsNullOrEmpty(deserializationName))
                        {
                            // Searches FW_ENTITY_DLEVEL by level name across all entities; the
                            // Single below then keeps the row belonging to the relation's external
                            // entity.
                            const string GET_ENTITY_D_LEVEL = @"
SELECT 
     [EntityName]
    ,[DeserializationName]
    ,[DeserializationLevel]
    ,[VersionTs]
FROM [FW_ENTITY_DLEVEL] 
WHERE [DeserializationName] = @deserializationName AND [IsRemoved] = 0;";
                            
                            using (var gridReader2 = connection.QueryMultiple(
                                GET_ENTITY_D_LEVEL,
                                new { deserializationName }))
                            {
                                // The query finds the name on every entity; the level is the one
                                // the external entity declares. Single throws if that entity has
                                // no non-removed level with this DeserializationName.
                                var dLevel = gridReader2.Read<MetaEntityDeserializationLevel>().Single(
                                    d => string.Equals(d.EntityName, item.ExternalEntityName));

                                item.RelatedDLevel = dLevel;
                            }
                        }
                        else
                        {
                            item.RelatedDLevel = null;
                        }
                    }
                    
                    // The entity is assigned only after every set has been read and linked, so if
                    // a Single or SingleOrDefault above throws, the entity keeps its previous
                    // collections and is never half filled.
                    entity.InternalRelationsWhenPrincipal = internalRelations;
                    entity.ExternalRelationsWhenPrincipal = externalRelations;
                    entity.EntityElements = entityElements;
                    // These are the levels declared by this entity itself. RelatedDLevel on each
                    // external relation is the level its external entity declares under that name.
                    entity.AvailableDeserializationsLevels = deserializationNames;
                }
                finally
                {
                    // The finally block disposes the grid reader even when a read or the nested
                    // query throws; the enclosing using then releases the connection wrapper.
                    if (gridReader != null)
                    {
                        gridReader.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Ottiene il riferimento alla descrizione di un BIZ dato il suo nome.
        /// </summary>
        /// <param name="bizName">Nome del BIZ.</param>
        /// <returns>Una istanza di BizDescriptor.</returns>
        /// <exception cref="ArgumentNullException">bizName</exception>
        public IBizDescriptor FindDescriptorsFromBizName(string bizName)
        {
            // An empty string is rejected as well as null, and both raise ArgumentNullException.
            if (string.IsNullOrEmpty(bizName))
            {
                throw new ArgumentNullException("bizName");
            }

            // Resolution of the name is left entirely to the mapper; whatever FindBizFromName
            // returns, null included, is passed back unchanged.
            var mapper = new MetadataDescriptorMapper(this, this._appInfo);
            return mapper.FindBizFromName(bizName);
        }

        /// <summary>
        /// Ottiene il riferimento alla descrizione di un BizRoot dato il suo EntityType.
        /// </summary>
        /// <param name="rootEntityName">Il nome del tipo Entity.</param>
        /// <returns>Una istanza di EntityDescriptor.</returns>
        /// <exception cref="ArgumentNullException">rootEntityName</exception>
        public IEntityDescriptor FindDescriptorsFromRootEntityName(string rootEntityName)
        {
            if (string.IsNullOrEmpty(rootEntityName))
            {
                throw new ArgumentNullException("rootEntityName");
            }

            var mapper = new MetadataDescriptorMapper(this, this._appInfo);
            var bizDescriptor = mapper.FindBizFromEntityRoot(rootEntityName);
            // When the mapper finds no biz whose root is this entity, the caller gets null instead
            // of an exception.
            if (bizDescriptor == null)
            {
                return null;
            }

            return bizDescriptor.EntityRoot;
        }

        /// <summary>
        /// Ottiene il nome del BIZ partendo dal nome di una entita.
        /// </summary>
        /// <param name="entityName">Il nome dell'entita è cui cerco il BIZ.</param>
        /// <returns>Il nome del BIZ.</returns>
        /// <exception cref="System.ArgumentNullException">entityName</exception>
        public string GetBizFromEntityName(string entityName)
        {
            // Empty names are also rejected with ArgumentNullException.
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }

            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string GET_BIZ_NAME_FROM_ENTITY = @"
SELECT [BizName] 
FROM [FW_ENTITY_DEFINITION] 
WHERE [EntityName] = @entityName 
AND [IsRemoved] = 0;";
                // SingleOrDefault returns null when no non-removed definition exists, and throws
                // InvalidOperationException when more than one row matches the entity name.
                var bizName =
                    wci.Connection.Query<string>(
                    GET_BIZ_NAME_FROM_ENTITY,
                    new
                    {
                        entityName
                    }).SingleOrDefault();
                return bizName;
            }
        }

        /// <summary>
        /// Recupero le informazioni della PropertyDescriptor passando il
        /// nome del campo del database.
        /// </summary>
        /// <param name="dbField">Nome del campo presente nel database.</param>
        /// <returns>Una istanza di IPropertyDescriptor.</returns>
        /// <exception cref="ArgumentNullException">dbField</exception>
        public IPropertyDescriptor GetPropertyDescriptorFromDbField(string dbField)
        {
            // Null and empty column names are both refused with ArgumentNullException.
            if (string.IsNullOrEmpty(dbField))
            {
                throw new ArgumentNullException("dbField");
            }

            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var connection = wci.Connection;
                // The join links each element to its map row by both EntityName and PropertyName,
                // so the element's columns are returned for every map row whose FieldName equals
                // the given column name.
                const string STORE_PROCEDURE_STATEMENT = @"
SELECT [FW_ENTITY_ELEMENT].*
FROM [dbo].[FW_ENTITY_ELEMENT]
	INNER JOIN [FW_ENTITY_MAP] 
                ON [FW_ENTITY_ELEMENT].[EntityName] = [FW_ENTITY_MAP].[EntityName]
	            AND [FW_ENTITY_ELEMENT].[PropertyName] = [FW_ENTITY_MAP].[PropertyName]
WHERE [FW_ENTITY_MAP].[FieldName] = @dbField";

                // Dapper's Query buffers rows by default, so the Count and FirstOrDefault below
                // work on the list in memory and do not run the query twice.
                var entityElements =
                    connection.Query<MetaEntityElement>(
                    STORE_PROCEDURE_STATEMENT,
                    new { dbField },
                    commandType: CommandType.Text);

                // The same column name can be mapped by several entities; only the first row is
                // used, and since the query has no ORDER BY, which row comes first is not fixed.
                if (entityElements.Count() > 1 && Logger.IsDebugEnabled())
                {
                    Logger.Debug("Find multiple entity element from one dbField '{0}'", dbField);
                }

                var entityElement = entityElements.FirstOrDefault();
                if (entityElement == null)
                {
                    return null;
                }

                // Modifier values are cast from their stored numbers to the Modifier enum without
                // validation.
                var desc = new PropertyDescriptor
                {
                    EntityName = entityElement.EntityName,
                    PropertyName = entityElement.PropertyName,
                    GetModifier = (Modifier)entityElement.GetterModifier,
                    SetModifier = (Modifier)entityElement.SetterModifier,
                    IsKey = entityElement.IsEntityKey,
                    Order = entityElement.NumOrder,
                    Mandatory = entityElement.Mandatory,
                    DefaultValue = entityElement.DefaultValue,
                    IsDescription = entityElement.IsDescription
                };

                // The nullable source columns below are copied only when they have a value, so the
                // descriptor keeps its own default when the column is NULL.
                if (entityElement.ConcurencyStrategy.HasValue)
                {
                    desc.ConcurencyStrategy = (OptimisticConcurrencyStrategy?)entityElement.ConcurencyStrategy.Value;
                }

                // These members are copied as stored, without HasValue checks.
                var info = new PropertyDomainInfo
                {
                    SystemTypeName = entityElement.PropertyType,
                    GEType = (FormatTypeEnum)entityElement.GEType,
                    Scale = entityElement.Scale,
                    EntityCurrencyPath = entityElement.EntityCurrencyPath,
                    MinValue = entityElement.MinValue,
                    MaxValue = entityElement.MaxValue,
                    RangeName = entityElement.RangeName,
                };
                // Convert.ToChar accepts only a one-character string: "0" becomes '0', while a
                // longer value such as "00" throws FormatException.
                if (!string.IsNullOrEmpty(entityElement.AutoFillChar))
                {
                    info.AutoFillChar = Convert.ToChar(entityElement.AutoFillChar);
                }

                if (entityElement.AutoTrimMode.HasValue)
                {
                    info.AutoTrimMode = (TrimTypes?)entityElement.AutoTrimMode.Value;
                }

                if (entityElement.CurrencyLink.HasValue)
                {
                    info.CurrencyLink = (CurrencyTypeEnum?)entityElement.CurrencyLink.Value;
                }

                if (entityElement.MaxLength.HasValue)
                {
                    info.MaxLength = entityElement.MaxLength.Value;
                }

                if (entityElement.ComparableToZero.HasValue)
                {
                    info.CompareToZero = (CompareToZeroEnum?)entityElement.ComparableToZero;
                }

                if (entityElement.StringCaseType.HasValue)
                {
                    info.StringCaseType = (StringCaseTypeEnum?)entityElement.StringCaseType;
                }

                if (entityElement.AllowedChars.HasValue)
                {
                    info.AllowedChars = (DomainModel.AllowedChars?)entityElement.AllowedChars;
                }

                desc.PropertyDomainInfo = info;

                var descriptions = new Descriptions();
                // All three thesaurus ids go in one request, and the three lookups below read from
                // that single result.
                var thesaurusItems = RetrieveDescriptions(
                    new[] { entityElement.ShortDescriptionId, entityElement.DescriptionId, entityElement.InfoLineId });

                // A null id and an id of 0 both mean no text. Any other id must match exactly one
                // returned item: with DescriptionId 42, the item with Key 42 supplies Description,
                // and a missing or duplicated key makes Single throw InvalidOperationException.
                if (entityElement.DescriptionId.HasValue)
                {
                    if (entityElement.DescriptionId.Value != 0)
                    {
                        descriptions.Description =
                        thesaurusItems.Single(i => i.Key == entityElement.DescriptionId.Value).Value;
                    }
                }

                // Same rule for the short description: null or 0 leaves it unset, and any other id
                // must appear exactly once among the thesaurus items.
                if (entityElement.ShortDescriptionId.HasValue)
                {
                    if (entityElement.ShortDescriptionId.Value != 0)
                    {
                        descriptions.ShortDescription =
                            thesaurusItems.Single(i => i.Key == entityElement.ShortDescriptionId.Value).Value;
                    }
                }

                // Same rule for the info line: null or 0 leaves it unset, and any other id must
                // appear exactly once.
                if (entityElement.InfoLineId.HasValue)
                {
                    if (entityElement.InfoLineId.Value != 0)
                    {
                        descriptions.InfoLine =
                            thesaurusItems.Single(i => i.Key == entityElement.InfoLineId.Value).Value;
                    }
                }

                // Texts whose id was null or 0 stay at the Descriptions defaults.
                desc.Descriptions = descriptions;

                return desc;
            }
        }
    }
}
