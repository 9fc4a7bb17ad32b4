/*
 * Static helpers that resolve entity metadata descriptors from names, dotted property paths and
 * database column names, warm the descriptor provider's cache, and read values and defaults. Most
 * lookups go through FrameworkServices.DescriptorProvider. The column-name searches and the full
 * cache warm-up walk the biz-name list from GetBizListAll, which is read from the database once
 * and then kept in a shared static field. Property paths are dot-separated for descriptor
 * navigation and underscore-separated for value reading, and a segment holding '|' marks an
 * unmodeled entity, with the type name after the bar. Other helpers parse a serialized key string,
 * convert default-value strings to typed values, and write form layout XML files from disk into
 * the database.
 */
#pragma warning disable 1591
#region using Directives

using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Services;

#endregion

namespace SolraDex.AlyCE.UI.Common.Helpers
{
    public static class Metadata
    {
        /// <summary>
        /// Shared logger; the caching methods check the level before logging, so timing messages
        /// cost nothing when Info or Debug is off.
        /// </summary>
        private static readonly ILogManager Logger = LogService.GetInstance();

        /// <summary>
        /// Lazily filled by GetBizListAll and then kept for the life of the process, so names added
        /// to the table later are not seen.
        /// </summary>
        private static IList<string> _bizNamesAll;

        /// <summary>
        /// Builds an array of four types: first the resolved server activation types of the entity
        /// root in enumeration order, then the type-info descriptor's type at the next index; any
        /// trailing slots that are not filled stay null.
        /// </summary>
        private static Type[] GetGenericTypes(IBizDescriptor descriptor)
        {
            if (descriptor == null)
            {
                throw new ArgumentNullException("descriptor");
            }

            var list = new Type[4];

            var i = 0;

            foreach (var activation in descriptor.EntityRoot.RetriveActivationInfoServer())
            {
                list[i++] = activation.ResolveType();
            }

            var typeInfoDescriptorActivation = descriptor.TypeInfoDescriptor.Activation;

            // i already points one past the last activation type, so the type-info type lands
            // directly after them.
            list[i] = typeInfoDescriptorActivation.ResolveType();

            return list;
        }

        /// <summary>
        /// Resolves the key type from the descriptor's activation info and delegates to the Type
        /// overload.
        /// </summary>
        public static object DeserializeKeyProperty(string serializedKey, ITypeInfoDescriptor keyDescriptor, string keyPropertyName)
        {
            if (keyDescriptor == null)
            {
                throw new ArgumentNullException("keyDescriptor");
            }

            var keyType = keyDescriptor.Activation.ResolveType();

            return DeserializeKeyProperty(serializedKey, keyType, keyPropertyName);
        }

        /// <summary>
        /// Extracts one property value from a comma-separated "Name=Value" key string and converts
        /// it to that property's type on keyType. For "Id=5,Code=AB" and "Code": the search on
        /// ",Id=5,Code=AB" for ",Code=" returns 5, which is also where "Code" starts in the
        /// unprefixed string; adding 4+1 gives 10, no comma follows, so the length is 12-10=2 and
        /// the result is "AB".
        /// </summary>
        public static object DeserializeKeyProperty(string serializedKey, Type keyType, string keyPropertyName)
        {
            if (string.IsNullOrEmpty(serializedKey))
            {
                throw new ArgumentNullException("serializedKey");
            }

            if (keyType == null)
            {
                throw new ArgumentNullException("keyType");
            }

            if (string.IsNullOrEmpty(keyPropertyName))
            {
                throw new ArgumentNullException("keyPropertyName");
            }

            //find start of the value, skipping the separator after the property name
            var start = ("," + serializedKey).IndexOf("," + keyPropertyName + "=", StringComparison.InvariantCulture);
            // The leading comma added to both sides makes only whole names match, so "Id" does not
            // match inside "ParentId=".
            if (start == -1)
            {
                throw new ArgumentException("keyPropertyName not found in serializedKey", "keyPropertyName");
            }
            // Because of the one-character prefix, the found index already equals the name's start
            // in serializedKey; skipping the name and the '=' leaves start on the first value
            // character.
            start += keyPropertyName.Length + 1;

            //find end as next ",", if it's the last one there won't be any "," so use length of string minus start
            var length = serializedKey.IndexOf(",", start, StringComparison.InvariantCulture);
            // When no comma follows, the value runs to the end of the string; otherwise the comma
            // index is turned into a length by subtracting start.
            if (length == -1)
            {
                length = serializedKey.Length - start;
            }
            else
            {
                length = length - start;
            }

            //pick out the value of the key property
            var serializedValue = serializedKey.Substring(start, length);

            // keyPropertyName must be a public property of keyType, since its PropertyType drives
            // the conversion below.
            var propertyType = keyType.GetProperty(keyPropertyName).PropertyType;

            var culture = Thread.CurrentThread.CurrentUICulture;

            // Parsing uses the UI culture of the current thread, so numeric and date formats in
            // the key must follow that culture.
            return Convert.ChangeType(serializedValue, propertyType, culture);
        }

        /// <summary>
        /// Restores each DB-mapped property whose value has changed to its tracked original value;
        /// entities that do not implement IOriginalValueTrackingEntity are returned untouched, with
        /// their State left as it was.
        /// </summary>
        private static void Undo(BaseEntity entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            var withOriginalValues = entity as IOriginalValueTrackingEntity;

            if (withOriginalValues == null)
            {
                return;
            }

            // Only DB-mapped properties are reverted; properties without a DB map keep their
            // current values.
            foreach (var property in entity.CurrentEntityDescriptor.Properties)
            {
                if (property.PropertyDBMapDescriptor == null)
                {
                    continue;
                }

                var propertyName = property.PropertyName;

                if (!withOriginalValues.HasValueChanged(propertyName))
                {
                    continue;
                }

                // Fetched as object so a single call covers every property type.
                var originalValue = withOriginalValues.GetOriginalValue<object>(propertyName);

                entity.SetPropertyValue(propertyName, originalValue);
            }

            //To avoid update calling
            entity.State = State.Unchanged;
        }

        /// <summary>
        /// Uses the simple type name, without namespace, as the entity name.
        /// </summary>
        public static void CacheAllEntityDescriptors<TEntity>()
        {
            var entityName = typeof(TEntity).Name;

            CacheAllEntityDescriptors(entityName);
        }

        /// <summary>
        /// Starts the recursive walk with an empty visited list and logs how long the whole walk
        /// took.
        /// </summary>
        public static void CacheAllEntityDescriptors(string entityName)
        {
            var sw = Stopwatch.StartNew();

            CacheAllEntityDescriptors(entityName, new List<string>());

            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Cached all EntityDescriptors for '{0}' => '{1}'", entityName, sw.Elapsed);
            }
        }

        /// <summary>
        /// Depth-first walk over internal and external relations that asks the provider for each
        /// reachable entity descriptor. The visited list ends cycles: with A related to B and B
        /// back to A, A is added, B is added, and the second visit to A returns at once.
        /// </summary>
        private static void CacheAllEntityDescriptors(string entityName, IList<string> visited)
        {
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }

            if (visited == null)
            {
                throw new ArgumentNullException("visited");
            }

            var descriptorProvider = FrameworkServices.DescriptorProvider;

            if (visited.Contains(entityName))
            {
                return;
            }

            var parentDescriptor = descriptorProvider.FindDescriptorsFromEntityName(entityName);

            // Unknown entity names stop this branch and are not added to visited, so they are
            // looked up again if reached by another path.
            if (parentDescriptor == null)
            {
                return;
            }

            // Added before recursing, which is what stops the walk when a relation leads back to
            // an ancestor.
            visited.Add(entityName);

            foreach (var relationDescriptor in parentDescriptor.InternalRelations.Concat(parentDescriptor.ExternalRelations))
            {
                CacheAllEntityDescriptors(relationDescriptor.DependentEntityDescriptor.EntityName, visited);
            }
        }

        /// <summary>
        /// Asks the provider for the descriptor of every biz name and discards the results; the
        /// calls are made only for their side effect, which the log messages report as caching.
        /// </summary>
        public static void CacheAllDescriptors()
        {
            var swTotal = Stopwatch.StartNew();

            var provider = FrameworkServices.DescriptorProvider;

            foreach (var bizName in GetBizListAll())
            {
                provider.FindDescriptorsFromBizName(bizName);

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("descriptor '{0}' cached", bizName);
                }
            }

            swTotal.Stop();

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("ALL biz descriptors put in cache => '{0}'", swTotal.Elapsed);
            }
        }

        /// <summary>
        /// Returns the distinct non-null biz names from the entity definition table. The query runs
        /// only while the static field is null, so an empty result is still stored and not queried
        /// again, while a failed query leaves the field null and the next call retries. The query
        /// has no ORDER BY, so the order is whatever the database returns.
        /// </summary>
        public static IEnumerable<string> GetBizListAll()
        {
            if (_bizNamesAll == null)
            {
                // The wrapped session is disposed when the block ends.
                using (var session = FrameworkServices.Session.ConnectionProvider.Wrap())
                {
                    var connection = session.Connection;

                    var command = connection.CreateCommand();

                    command.CommandText = @"SELECT DISTINCT [BizName] FROM [FW_ENTITY_DEFINITION] WHERE [BizName] IS NOT NULL";

                    IList<string> tmp = new List<string>();

                    using (var reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            var bizName = reader.GetString(0);

                            tmp.Add(bizName);
                        }
                    }

                    // The list is assigned only after every row has been read, so a failure while
                    // reading leaves no partial cache.
                    _bizNamesAll = tmp;
                }
            }

            return _bizNamesAll;
        }

        /// <summary>
        /// Maps database column names to DB-mapped property descriptors by scanning the root
        /// descriptor of each biz in GetBizListAll order. A column mapped by several entities gets
        /// the first one found, and columns that match nothing are left out of the result. Null
        /// columns make ToList throw.
        /// </summary>
        public static IDictionary<string, IPropertyDescriptor> GetPropertyDescriptorsByFieldsName(IEnumerable<string> columns)
        {
            // A private copy serves as the list of columns still to find, so the caller's sequence
            // is not changed.
            var columnsCopy = columns.ToList();

            IDictionary<string, IPropertyDescriptor> dictionary = new Dictionary<string, IPropertyDescriptor>();

            var provider = FrameworkServices.DescriptorProvider;

            foreach (var bizName in GetBizListAll())
            {
                var descriptor = provider.FindDescriptorsFromBizName(bizName);

                var rootDescriptor = provider.FindDescriptorsFromRootEntityName(descriptor.EntityRoot.EntityName);

                foreach (var propertyDescriptor in rootDescriptor.Properties)
                {
                    if (!propertyDescriptor.IsDBMapped)
                    {
                        continue;
                    }

                    var fieldName = propertyDescriptor.PropertyDBMapDescriptor.FieldName;

                    // Columns already matched have been removed from the copy, so they are skipped
                    // from then on.
                    if (!columnsCopy.Contains(fieldName))
                    {
                        continue;
                    }

                    // Columns should be distinct: a repeated name stays in the copy after its
                    // first match, and a later match would add the same key again, which
                    // Dictionary.Add rejects with ArgumentException.
                    dictionary.Add(fieldName, propertyDescriptor);

                    columnsCopy.Remove(fieldName);

                    // Returns as soon as every requested column is found, skipping the remaining
                    // biz descriptors; an empty input never reaches this point and scans
                    // everything.
                    if (!(columnsCopy.Any()))
                    {
                        return dictionary;
                    }
                }
            }

            return dictionary;
        }

        /// <summary>
        /// Returns the first root-entity property whose DB field name equals columnDbName, checking
        /// biz names in GetBizListAll order, or null when none matches.
        /// </summary>
        public static IPropertyDescriptor GetPropertyDescriptorsByFieldDbName(string columnDbName)
        {
            var provider = FrameworkServices.DescriptorProvider;

            foreach (var bizName in GetBizListAll())
            {
                foreach (var propertyDescriptor in provider.FindDescriptorsFromBizName(bizName).EntityRoot.Properties)
                {
                    if (propertyDescriptor.PropertyDBMapDescriptor != null && columnDbName == propertyDescriptor.PropertyDBMapDescriptor.FieldName)
                    {
                        return propertyDescriptor;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Resolves a dot-separated path to the property descriptor of its last segment, starting
        /// at entityDescriptor. A null or empty path returns null.
        /// </summary>
        public static IPropertyDescriptor GetDescriptor(IEntityDescriptor entityDescriptor, string propertyPath)
        {
            IPropertyDescriptor propertyDescriptor = null;

            if (!string.IsNullOrEmpty(propertyPath))
            {
                string[] splitPath = propertyPath.Split('.');

                // A single segment is looked up directly on the given entity.
                if (splitPath.Length == 1)
                {
                    propertyDescriptor = entityDescriptor.Properties.FirstOrDefault(x => x.PropertyName == propertyPath);
                }
                else
                {
                    // Each segment before the last moves parentDescriptor to the next entity; the
                    // last is looked up as a property on whichever entity was reached.
                    var parentDescriptor = entityDescriptor;
                    var descriptorProvider = FrameworkServices.DescriptorProvider;

                    for (int i = 0; i < splitPath.Length; i++)
                    {
                        propertyPath = splitPath[i];

                        //Check for last element
                        if (i == (splitPath.Length - 1))
                        {
                            // For "Order.Customer.Name", "Order" and "Customer" move through
                            // relations and "Name" is found on the Customer descriptor. A missing
                            // name gives null, replacing any descriptor found earlier.
                            propertyDescriptor = parentDescriptor.Properties.FirstOrDefault(x => x.PropertyName == propertyPath);
                        }
                        else
                        {
                            //In caso di proprietà non modellata dovremmo ottenere la Type di riferimento dell'entity.
                            if (propertyPath.Contains('|'))
                            {
                                // For a segment "Items|ItemType" the entity name is the text after
                                // the last bar, "ItemType".
                                var type = propertyPath.Substring(propertyPath.LastIndexOf('|') + 1);
                                parentDescriptor = descriptorProvider.FindDescriptorsFromEntityName(type);
                            }
                            else
                            {
                                //in caso di entity non modellata restituisce la proprietà.
                                propertyDescriptor = parentDescriptor.Properties.Where(p => p.IsDBMapped == false).FirstOrDefault(x => x.PropertyName == propertyPath);

                                // A non-DB-mapped property with this name leads to the entity
                                // named by its system type name.
                                if (propertyDescriptor != null)
                                {
                                    parentDescriptor = descriptorProvider.FindDescriptorsFromEntityName(propertyDescriptor.PropertyDomainInfo.SystemTypeName);
                                }
                                else
                                {
                                    IRelationDescriptor relation;

                                    // Internal relations are tried before external ones, matched
                                    // by their principal navigation property name.
                                    relation = parentDescriptor.InternalRelations.FirstOrDefault(r => string.Equals(propertyPath, r.PrincipalNavigationPropertyName));

                                    if (relation != null)
                                    {
                                        parentDescriptor = relation.DependentEntityDescriptor;
                                    }
                                    else
                                    {
                                        //instead we look for the external relation

                                        relation = parentDescriptor.ExternalRelations.FirstOrDefault(r => string.Equals(propertyPath, r.PrincipalNavigationPropertyName));

                                        // When nothing matches, the loop stops and the null from
                                        // the unmapped-property lookup in this step is what is
                                        // returned.
                                        if (relation == null)
                                        {
                                            //if relation is null  exit from the for and search for property using parentDescriptor
                                            break;
                                        }

                                        parentDescriptor = relation.DependentEntityDescriptor;
                                        // The dependent descriptor of an external relation is
                                        // fetched again from the provider by its entity name.
                                        parentDescriptor = descriptorProvider.FindDescriptorsFromEntityName(parentDescriptor.EntityName);
                                    }
                                }
                            }
                        }
                    }
                }
            }

            return propertyDescriptor;
        }

        /// <summary>
        /// Result of GetLastEPPInfo: the entity reached by the last navigation step and the
        /// relation used for it, which stays null when the step went through an unmapped property.
        /// </summary>
        public class EPPInfo
        {
            public IEntityDescriptor Entity { get; set; }

            public IRelationDescriptor Relation { get; set; }
        }

        /// <summary>
        /// Walks every element of split except the last, which names the final property, and
        /// returns the entity and relation of the last step. For {"Order","Customer","Name"} with
        /// no parent, "Order" becomes the root, "Customer" is resolved and "Name" is not visited.
        /// </summary>
        public static EPPInfo GetLastEPPInfo(string[] split, IEntityDescriptor parentDescriptor)
        {
            if (split == null || split.Length == 0)
            {
                throw new ArgumentException("split cannot be null");
            }

            var provider = FrameworkServices.DescriptorProvider;

            var eppInfo = new EPPInfo();

            // With no parentDescriptor, the first element names the root entity and is then
            // removed from the path.
            var root = split[0];

            if (parentDescriptor == null)
            {
                parentDescriptor = provider.FindDescriptorsFromEntityName(root);

                eppInfo.Entity = parentDescriptor;

                // Removes index 0 only; later elements keep their order.
                split = split.Where((val, idx) => idx != 0).ToArray();
            }

            if (parentDescriptor == null)
            {
                throw new ArgumentNullException(string.Format("Cannot inizialize ParentDescriptor from EntityName {0}", root));
            }

            // Relations of the starting entity; each step replaces them with the relations of the
            // entity it reached.
            var relations = parentDescriptor.InternalRelations.Concat(parentDescriptor.ExternalRelations);

            // Entity is replaced when a relation matches and cleared otherwise. The unmapped-property
            // fallback runs only while Entity is still null.
            for (int i = 0; i < split.Length - 1; i++)
            {
                string currentRelation = split[i];

                // Assigned on every step, so after the loop Relation belongs to the last step
                // only.
                eppInfo.Relation = relations.FirstOrDefault(r => string.Equals(currentRelation, r.PrincipalNavigationPropertyName));

                eppInfo.Entity = eppInfo.Relation != null
                    ? provider.FindDescriptorsFromEntityName(eppInfo.Relation.DependentEntityDescriptor.EntityName)
                    : null;

                // The unmapped-property fallback searches the properties of parentDescriptor.
                if (eppInfo.Entity == null)
                {
                    // we check if the property is mapped on da current parentDescriptor
                    var modeledProperty = parentDescriptor.Properties
                        .Where(p => p.IsDBMapped == false)
                        .FirstOrDefault(x => x.PropertyName == currentRelation);

                    if (modeledProperty != null)
                    {
                        eppInfo.Entity = provider.FindDescriptorsFromEntityName(modeledProperty.PropertyDomainInfo.SystemTypeName);
                    }
                }

                // Every navigation step must resolve to an entity, either by relation or by
                // unmapped property, or the walk throws.
                if (eppInfo.Entity == null)
                {
                    throw new ArgumentNullException(string.Format("Cannot inizialize EntityDescriptor from relations {0} of entity {1}", currentRelation, parentDescriptor.EntityName));
                }

                // The next element is matched against the relations of the entity just reached.
                relations = eppInfo.Entity.InternalRelations.Concat(eppInfo.Entity.ExternalRelations);
            }

            // When no navigation steps remain, Entity is the root resolved from split[0], or null
            // if a parent was passed in, and Relation is null.
            return eppInfo;
        }

        /// <summary>
        /// Returns the entity type name of the first segment of a dotted path; a path with no dot
        /// returns null.
        /// </summary>
        public static string GetRelationTypeNameFromEntityPropertyPath(IEntityDescriptor entityDescriptor, string propertyPath)
        {
            if (string.IsNullOrEmpty(propertyPath))
            {
                throw new ArgumentNullException("propertyPath");
            }

            if (!propertyPath.Contains('.'))
            {
                return null;
            }

            // For "Orders|OrderType.Total" the relation name is "Orders".
            string relationName = GetEntityPropertyPathRoot(propertyPath);

            string relationTypeName = null;

            //in caso di entity nodeservice la type viene dagli internal relations
            IRelationDescriptor relation;
            relation = entityDescriptor.InternalRelations.FirstOrDefault(r => string.Equals(relationName, r.PrincipalNavigationPropertyName));

            if (relation != null)
            {
                relationTypeName = relation.DependentEntityDescriptor.EntityName;
            }
            else
            {
                //in caso di proprietà del report nodeservice la type viene dagli external relations

                relation = entityDescriptor.ExternalRelations.FirstOrDefault(r => string.Equals(relationName, r.PrincipalNavigationPropertyName));

                if (relation != null)
                {
                    relationTypeName = relation.DependentEntityDescriptor.EntityName;
                }
            }

            // An unmapped property with the same name wins over any relation match found above.
            var modeledProperty = entityDescriptor.Properties.Where(p => p.IsDBMapped == false).FirstOrDefault(x => x.PropertyName == relationName);

            if (modeledProperty != null)
            {
                relationTypeName = modeledProperty.PropertyDomainInfo.SystemTypeName;
            }

            //Otherwise, if the entity is not modeled with and external NOdeService
            if (relationTypeName == null)
            {
                //We get the type from the propertyPath
                //It assumes that it is entityPropertyPath == |nodeservicepath.typeName
                string[] splittedRelations = propertyPath.Split('.');

                // Takes the text after the first bar of the first segment:
                // "Orders|OrderType.Total" gives "OrderType". Without a bar IndexOf returns -1, so
                // the whole segment is used, and "Orders.Total" gives "Orders".
                relationTypeName = splittedRelations[0].Substring(splittedRelations[0].IndexOf('|') + 1);
            }

            return relationTypeName;
        }

        /// <summary>
        /// Returns the part before the first dot, then cut before the first bar:
        /// "Orders|OrderType.Total" gives "Orders", and a path with neither character is returned
        /// unchanged.
        /// </summary>
        public static string GetEntityPropertyPathRoot(string entitypropertyPath)
        {
            int valueToCut;

            if (entitypropertyPath.Contains('.'))
            {
                valueToCut = entitypropertyPath.IndexOf('.');

                entitypropertyPath = entitypropertyPath.Substring(0, valueToCut);
            }

            if (entitypropertyPath.Contains('|'))
            {
                valueToCut = entitypropertyPath.IndexOf('|');

                entitypropertyPath = entitypropertyPath.Substring(0, valueToCut);
            }

            return entitypropertyPath;
        }

        /// <summary>
        /// For a dotted path, returns the type name after the bar in the first segment, or null
        /// when that segment has no bar: "A|T.B" gives "T" and "A.B" gives null. A path without a
        /// dot is returned unchanged, so "A|T" stays "A|T".
        /// </summary>
        public static string GetTypeFromEntityPropertyPathRootUnModeled(string entitypropertyPath)
        {
            if (entitypropertyPath.Contains('.'))
            {
                int valueToCut = entitypropertyPath.IndexOf('.');

                entitypropertyPath = entitypropertyPath.Substring(0, valueToCut);

                if (entitypropertyPath.Contains('|'))
                {
                    valueToCut = entitypropertyPath.IndexOf('|');

                    entitypropertyPath = entitypropertyPath.Substring(valueToCut + 1);
                }
                else
                {
                    return null;
                }
            }

            return entitypropertyPath;
        }

        /// <summary>
        /// The root counts as modeled when the first dot-separated segment has no bar:
        /// "Orders.Total" is true, "Orders|OrderType.Total" is false.
        /// </summary>
        public static bool IsEntityPropertyPathRootModeled(string entityPropertyPath)
        {
            return !entityPropertyPath.Split('.')[0].Contains('|');
        }

        /// <summary>
        /// Reads every file in the FormLayouts directory, relative to the current working
        /// directory, and overwrites the stored XmlDef of the layout row matching its component and
        /// form names. A file with no matching row updates nothing, and no row is inserted.
        /// </summary>
        public static void UpdateDBFormLayouts()
        {
            var session = FrameworkServices.Session;

            if (session == null)
            {
                throw new ArgumentException("session null");
            }

            // A separate connection is opened with the session's connection string and shared by
            // all files.
            using (var connection = new SqlConnection(session.ConnectionProvider.Connection.ConnectionString))
            {
                connection.Open();

                foreach (var file in Directory.GetFiles("FormLayouts"))
                {
                    string fileContent = File.ReadAllText(file);

                    XmlDocument doc = new XmlDocument();
                    // With no resolver, the parser does not fetch external DTDs or entities
                    // referenced by the file.
                    doc.XmlResolver = null;

                    try
                    {
                        doc.LoadXml(fileContent);
                    }
                    catch (XmlException e)
                    {
                        throw new Exception("Si è verificato un errore di caricamento o di analisi nel file XML", e);
                    }

                    // Only the first Form element is read; a file without one makes First throw
                    // InvalidOperationException.
                    var attributes = doc.GetElementsByTagName("Form").Cast<XmlNode>().First().Attributes;

                    var obj1 = attributes["componentName"];

                    if (obj1 == null)
                    {
                        throw new XmlException("componentName non trovato");
                    }

                    var obj2 = attributes["formName"];

                    if (obj2 == null)
                    {
                        throw new XmlException("formName non trovato");
                    }

                    string componentName = obj1.Value;

                    string formName = obj2.Value;

                    // The whole file text is stored as sent, and the values are passed as
                    // parameters.
                    var sql = @"
UPDATE [dbo].[FW_FORM_LAYOUTS] 
SET [XmlDef] = @xmlDef 
WHERE ComponentName = @componentName 
AND FormName = @formName;";

                    var command = new SqlCommand(sql, connection);
                    command.Parameters.AddWithValue("@xmlDef", fileContent);
                    command.Parameters.AddWithValue("@componentName", componentName);
                    command.Parameters.AddWithValue("@formName", formName);

                    // Files are processed one by one, so a failure leaves the earlier files
                    // already updated.
                    command.ExecuteNonQuery();
                }
            }
        }

        /// <summary>
        /// Follows an underscore-separated path through entity properties, dropping any text from
        /// the last bar of each segment, so "Customer|Ext_Name" reads Customer and then Name. A
        /// null value anywhere returns null, and every segment before the last must yield a
        /// BaseEntity.
        /// </summary>
        public static object GetValueFromEntity(BaseEntity entity, string propertyPath)
        {
            object value = null;

            BaseEntity baseEntity = entity;

            foreach (var path in propertyPath.Split('_'))
            {
                propertyPath = path;

                //IS ENTITY NO MODELED
                if (propertyPath.Contains("|"))
                {
                    int valueToCut = propertyPath.LastIndexOf('|');

                    propertyPath = propertyPath.Substring(0, valueToCut);
                }

                // Reads from the entity reached by the previous segment.
                value = baseEntity.GetPropertyValue(propertyPath);

                if (value == null)
                {
                    return null;
                }

                // A non-entity value leaves baseEntity null, which is correct only for the last
                // segment.
                baseEntity = value as BaseEntity;
            }

            // When the path ends on an entity, its description is returned in place of the entity
            // object.
            if (baseEntity != null)
            {
                value = baseEntity.GetCurrentEntityDescription();
            }

            return value;
        }

        /// <summary>
        /// Converts the node property's default-value string to the node's actual field type.
        /// </summary>
        public static object DefaultValue(QueryDescriptorNode node)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            return ToActualType(node.PropertyDescriptor.DefaultValue, node.ActualFieldType);
        }

        /// <summary>
        /// Converts a default-value string to type; a null or empty string gives null for nullable
        /// types and an instance from ReflectionHelper.CreateInstance otherwise.
        /// </summary>
        public static object ToActualType(string defaultValue, Type type)
        {
            if (type == null)
            {
                throw new ArgumentNullException("type");
            }

            if (string.IsNullOrEmpty(defaultValue))
            {
                var nullable = ReflectionHelper.GetNullableInfo(type);

                if (!nullable.IsNullable)
                {
                    return ReflectionHelper.CreateInstance(type);
                }

                return null;
            }

            // Array types are rejected because Convert.ChangeType cannot build arrays from a
            // string.
            if (type.IsArray)
            {
                throw new NotSupportedException("Array type not supported");
            }

            // Nullable types convert to their underlying type, so "42" with int? gives a boxed 42.
            // Parsing follows the current UI culture, so "1,5" reads as 1.5 under a comma-decimal
            // culture.
            return Convert.ChangeType(defaultValue, Nullable.GetUnderlyingType(type) ?? type, CultureInfo.CurrentUICulture);
        }
    }
}
