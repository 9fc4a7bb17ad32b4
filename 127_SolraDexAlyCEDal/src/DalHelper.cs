/*
 * Builds SQL Server SELECT text and matching parameter values from entity metadata and trees of
 * search nodes, and prepares the query descriptions those builders read. Query descriptions come
 * from a key, a parent entity with a relation, or a search request; each path sets a FieldName and
 * UniqueId on every SearchElement. CreateSqlStatement renders the column list, optional row
 * numbering and the WHERE tree, and CreateQueryParams or AddParametersFromSearchGroup supply the
 * values. Placeholders and values are both named by GetParamName, so they pair up only while each
 * element keeps the same UniqueId and FieldName between the two calls. Metadata lookups, a deep
 * clone and collection building sit alongside.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Dynamic;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Dal
{
    public static class DalHelper
    {
         private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
        /// <summary>
        /// Column alias for the ROW_NUMBER column that CreateSqlStatement adds when a query is
        /// paged; the brackets are part of the value, so it is pasted into SQL as is.
        /// </summary>
        internal const string RowNumAliasName = "[__rownum__]";

        #region SQL
        
        /// <summary>
        /// With count false, the SELECT lists every DB-mapped property as a column aliased to its
        /// property name. For example, key Id on field ID and trimmed Name on field NAME in table T
        /// give "SELECT [ID] AS [Id], RTRIM([NAME]) AS [Name] FROM [T]". With count true it gives
        /// "SELECT COUNT( [ID] ) FROM [T]".
        /// </summary>
        internal static string CreateSqlStatement(QueryInfo queryInfo, bool count = false)
        {
            if (queryInfo == null) throw new ArgumentNullException("queryInfo");

            var descriptor = queryInfo.Descriptor;
            IList<IPropertyDescriptor> properties = descriptor.Properties.Where(d => d.IsDBMapped).ToList();

            string tableName;
            // An ordinary entity must map every DB-mapped property to one table. The check uses
            // the first property, so an entity with no DB-mapped property throws
            // InvalidOperationException from First().
            if (!descriptor.IsFreeExtension)
            {
                tableName = properties.First().PropertyDBMapDescriptor.TableName;
                if (properties.Any(d => !string.Equals(tableName, d.PropertyDBMapDescriptor.TableName)))
                {
                    string message = string.Format("expected all properties from same table '{0}'", tableName);
                    throw new ArgumentOutOfRangeException(message);
                }
            }
            else
            {
                // A free-extension entity reads from this fixed table and drops any property
                // mapped elsewhere, so no mixed-table error can arise here.
                tableName = "CO5L_ATTRIBUTIDEN";
                properties = properties.Where(p => string.Equals(p.PropertyDBMapDescriptor.TableName, tableName)).ToList();
            }

            string select;
            if (count)
            {
                // Counting needs a key property among the kept properties; without one, First
                // throws InvalidOperationException.
                string fieldName = properties.First(p => p.IsKey).PropertyDBMapDescriptor.FieldName;
                select = string.Format("SELECT COUNT( [{0}] ) FROM [{1}]", fieldName, tableName);
            }
            else
            {
                string fieldList = string.Join(", ", properties.Select(p =>
                {
                    string fieldName = p.PropertyDBMapDescriptor.FieldName;
                    string f = string.Format(p.IsRTrimmed ? "RTRIM([{0}])" : "[{0}]", fieldName);
                    return string.Format("{0} AS [{1}]", f, p.PropertyName);
                }));
                // Paging only appends the numbered column, ordered the same way as
                // CreateOrderClause; no page bounds are applied in this method.
                if (queryInfo.Paging != null && queryInfo.Paging.PageSize > 0)
                {
                    string order = CreateOrderClause(queryInfo);
                    fieldList += string.Format(", ROW_NUMBER() OVER ( {0} ) AS {1}", order, RowNumAliasName);
                }
                select = string.Format("SELECT {0} FROM [{1}]", fieldList, tableName);
            }

            SearchGroup wheres = queryInfo.Wheres;
            // An empty search group adds no WHERE clause, so the statement selects every row of
            // the table.
            if (wheres.Any())
            {
                string whereClaus = CreateWhereClause(wheres);
                select = string.Format("{0} WHERE {1}", select, whereClaus);
            }
            Logger.Debug("generated SQL: {0}", select);
            return select;
        }

        public static string CreateWhereClause(SearchGroup wheres)
        {
            if (wheres == null) throw new ArgumentNullException("wheres");
            return Where(wheres);
        }
        /// <summary>
        /// Each node is prefixed by its own logical operator, so siblings are joined by the
        /// operator of the later sibling. Operators outside And, Or and Not add no connector.
        /// </summary>
        private static string Where(SearchNode node)
        {
            if (node == null) throw new ArgumentNullException("node");

            string and;
            switch (node.Operator)
            {
                case SearchLogicalOperators.And:
                    and = " AND ";
                    break;
                case SearchLogicalOperators.Or:
                    and = " OR ";
                    break;
                case SearchLogicalOperators.Not:
                    and = " NOT ";
                    break;
                default:
                    and = string.Empty;
                    break;
            }

            var group = node as SearchGroup;
            if (group != null)
            {
                // Children are rendered recursively and joined by spaces inside parentheses. The
                // group's own operator comes before the opening parenthesis, and the first child's
                // operator comes right after it.
                string content = string.Join(" ", group.Select(Where));
                return string.Format(" {0} ( {1} )", and, content);
            }

            var elem = (SearchElement)node;
            string field;
            // IContains compares against the right-trimmed column, so trailing padding in
            // fixed-width columns does not stop a LIKE pattern that ends with the value from
            // matching.
            if (elem.Comparer == SearchComparer.IContains)
            {
                field = string.Format("RTRIM([{0}])", elem.FieldName);
            }
            else
            {
                field = string.Format("[{0}]", elem.FieldName);
            }
            string compare = CreateComparison(elem);
            string parameter = CreateParameter(elem);
            // Flip swaps the operands. For example, a GreaterThan element on field F with UniqueId
            // 2 renders " @2_F  > [F]" instead of "[F] >  @2_F ".
            bool flip = elem.Flip;
            string leftOperand = flip ? parameter : field;
            string rightOperand = flip ? field : parameter;

            string boolExpr = string.Format("{0}{1}{2}", leftOperand, compare, rightOperand);
            return string.Format("{0} {1}", and, boolExpr);
        }
        /// <summary>
        /// Equal and NotEqual with a null value become IS NULL / IS NOT NULL. CreateParameter then
        /// emits no placeholder for them, and GetParamValue returns null, so AddQueryParams adds no
        /// value either.
        /// </summary>
        private static string CreateComparison(SearchElement elem)
        {
            if (elem == null) throw new ArgumentNullException("elem");
            var comp = elem.Comparer;
            switch (comp)
            {
                case SearchComparer.Equal:
                    return elem.Value == null ? " IS NULL " : " = ";
                case SearchComparer.NotEqual:
                    return elem.Value == null ? " IS NOT NULL " : " != ";
                case SearchComparer.GreaterThan:
                    return " > ";
                case SearchComparer.LessThan:
                    return " < ";
                case SearchComparer.GreaterThanOrEqual:
                    return " >= ";
                case SearchComparer.LessThanOrEqual:
                    return " <= ";
                case SearchComparer.Contains:
                case SearchComparer.BeginsWith:
                case SearchComparer.IContains:
                    return " LIKE ";
                case SearchComparer.NotContains:
                    return " NOT LIKE ";
                default:
                    string error = string.Format("comparer not supported: {0}", comp);
                    // Comparers not listed here throw. GetParamValue throws for the same set, so
                    // unsupported comparers fail whichever of the two runs first.
                    throw new ArgumentOutOfRangeException(error);
            }
        }
        private static string CreateParameter(SearchElement elem)
        {
            if (elem == null) throw new ArgumentNullException("elem");
            var comp = elem.Comparer;
            if (comp == SearchComparer.Equal || comp == SearchComparer.NotEqual)
            {
                if (elem.Value == null) return string.Empty;
            }
            string paramName = GetParamName(elem);
            // The spaces around the placeholder keep it apart from the comparison text, e.g.
            // "[NAME] LIKE  @0_NAME ".
            return string.Format(" @{0} ", paramName);
        }

        /// <summary>
        /// Explicit ordering is used as given. Otherwise the query orders by the DB key columns,
        /// sorted ascending by their Order value, and with no key by the first DB-mapped property.
        /// </summary>
        internal static string CreateOrderClause(QueryInfo queryInfo)
        {
            if (queryInfo == null) throw new ArgumentNullException("queryInfo");

            var order = queryInfo.Ordering;
            if (order == null || order.Count == 0)
            {
                var properties = queryInfo.Descriptor.Properties;
                var keys = properties.Where(p => p.IsDBMapped && p.PropertyDBMapDescriptor.IsDbKey).OrderBy(p => p.Order);
                if (!keys.Any())
                {
                    // If no property is DB-mapped, FirstOrDefault yields null and the dictionary
                    // initializer throws ArgumentNullException for the null key.
                    order = new Dictionary<IPropertyDescriptor, SearchResultOrderMode> { { properties.FirstOrDefault(p => p.IsDBMapped), SearchResultOrderMode.Asc } };
                }
                else
                {
                    order = keys.ToDictionary(key => key, key => SearchResultOrderMode.Asc);
                }
            }
            // The sort mode is written with its enum name, e.g. "[ID] Asc, [SEQ] Asc". SQL Server
            // keywords are case-insensitive, so this works as ASC/DESC.
            string orders = string.Join(", ", order.Select(p => string.Format("[{0}] {1}", p.Key.PropertyDBMapDescriptor.FieldName, p.Value)));
            return string.Format(" ORDER BY {0}", orders);
        }

        #endregion

        #region Parameters

        /// <summary>
        /// ExpandoObject implements IDictionary&lt;string, object&gt;. Because the argument is
        /// dynamic, the overload is chosen at runtime from the node's actual type, and the expando
        /// is returned as a plain dictionary of name/value pairs.
        /// </summary>
        internal static IDictionary<string, object> CreateQueryParams(SearchGroup wheres)
        {
            if (wheres == null) throw new ArgumentNullException("wheres");

            dynamic dynamicParameters = new ExpandoObject();
            AddQueryParams(wheres, dynamicParameters);
            return dynamicParameters;
        }
        private static void AddQueryParams(SearchElement elem, IDictionary<string, object> @params)
        {
            if (elem == null) throw new ArgumentNullException("elem");
            if (@params == null) throw new ArgumentNullException("params");

            object value = GetParamValue(elem);
            // A null value means the SQL holds an IS NULL / IS NOT NULL test with no placeholder,
            // so no entry is added. Adding an entry under an existing name throws, which is why
            // every element needs a distinct UniqueId.
            if (value == null) return;
            string paramName = GetParamName(elem);
            @params.Add(paramName, value);
        }
        private static void AddQueryParams(SearchGroup group, IDictionary<string, object> @params)
        {
            if (group == null) throw new ArgumentNullException("group");
            if (@params == null) throw new ArgumentNullException("params");

            // Walks the tree depth first, in the same order Where renders it, so every placeholder
            // gets its entry.
            foreach (SearchNode item in group)
            {
                var sgroup = item as SearchGroup;
                if (sgroup == null)
                {
                    var elem = (SearchElement)item;
                    AddQueryParams(elem, @params);
                }
                else AddQueryParams(sgroup, @params);

            }
        }

        #endregion

        #region QueryInfo

        /// <summary>
        /// Builds one Equal test per key property, numbered 0, 1, 2 in order. The numbering keeps
        /// parameter names unique even when two keys map to the same field name.
        /// </summary>
        internal static QueryInfo CreateQueryInfo(BaseKey key, IEntityDescriptor descriptor)
        {
            if (key == null) throw new ArgumentNullException("key");
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            IList<IPropertyDescriptor> properties = descriptor.Properties.Where(d => d.IsKey).ToList();
            var wheres = new SearchGroup();
            for (int i = 0; i < properties.Count; i++)
            {
                var property = properties[i];
                string propertyName = property.PropertyName;
                string fieldName = property.PropertyDBMapDescriptor.FieldName;
                object value = key.GetPropertyValue(propertyName);


                var elem = new SearchElement
                               {
                                   PropertyName = propertyName,
                                   Comparer = SearchComparer.Equal,
                                   Value = value,
                                   UniqueId = i,
                                   FieldName = fieldName
                               };
                wheres.AddSearch(elem);
            }
            return new QueryInfo(descriptor, wheres);
        }
        internal static QueryInfo CreateQueryInfo(BaseEntity parent, IRelationDescriptor relation)
        {
            if (parent == null) throw new ArgumentNullException("parent");
            if (relation == null) throw new ArgumentNullException("relation");

            string relationName = relation.RelationName;

            bool isFreeExtension = relation.IsFreeExtension;

            Logger.Trace("CreateQueryInfo: relation '{0}', FreeExtension='{1}'", relationName, isFreeExtension);

            IPropertyDescriptorCollection principalProperties = relation.PrincipalAssociationProperties;
            IPropertyDescriptorCollection dependentProperties = relation.DependentAssociationProperties;
            // The principal and dependent collections are paired by index, so both must list the
            // association properties in the same order. The count is taken from the principal
            // side.
            int count = principalProperties.Count;
            var wheres = new SearchGroup();
            for (int association = 0; association < count; association++)
            {
                var principalProperty = principalProperties[association];
                if (principalProperty == null)
                {
                    Logger.Error("Invalid relation '{0}': principal association (with index '{1}') null", relationName, association);
                    string message = string.Format("Invalid relation '{0}'", relationName);
                    throw new InvalidOperationException(message);
                }

                string principalPropertyName = principalProperty.PropertyName;
                Logger.Trace("CreateQueryInfo: association:'{0}', principalPropertyName:'{1}'", association, principalPropertyName);

                var dependentProperty = dependentProperties[association];
                if (dependentProperty == null)
                {
                    Logger.Error("Invalid relation '{0}': dependent association (with index '{1}') null", relationName, association);
                    string message = string.Format("Invalid relation '{0}'", relationName);
                    throw new InvalidOperationException(message);
                }
                // A dependent Variant property with no column cannot be filtered in SQL, so that
                // association is skipped. UniqueId stays the association index, which leaves a gap
                // in numbering but keeps names unique.
                if (dependentProperty.PropertyDomainInfo.GEType == FormatTypeEnum.Variant && !dependentProperty.IsDBMapped)
                {
                    continue;
                }
                string dependentPropertyName = dependentProperty.PropertyName;
                Logger.Trace("CreateQueryInfo: association:'{0}', dependentPropertyName:'{1}'", association, dependentPropertyName);

                object value;
                if (isFreeExtension)
                {
                    // For a free-extension relation the parent must implement IExtensibleEntity;
                    // otherwise this cast throws InvalidCastException. The value is read from its
                    // extension properties instead of regular ones.
                    var parentAsExtensible = (IExtensibleEntity)parent;
                    value = parentAsExtensible.GetExtensionPropertyValue(principalPropertyName);
                }
                else value = parent.GetPropertyValue(principalPropertyName);

                // A null value on an unmapped Variant principal becomes an empty string. The test
                // then renders as "= @n_FIELD" against '' instead of IS NULL.
                if (principalProperty.PropertyDomainInfo.GEType == FormatTypeEnum.Variant
                    && !principalProperty.IsDBMapped)
                {
                    if (value == null)
                    {
                        value = string.Empty;
                        Logger.Trace("Relation {0}: Variante property '{1}' value changed from 'null' to '{2}'", relationName, principalPropertyName, value);
                    }
                    else
                    {
                        Logger.Trace("Relation {0}: Variante property '{1}' value used '{2}'", relationName, principalPropertyName, value);
                    }
                }
                // The filter uses the dependent's column but the principal's property name,
                // because the query runs against the dependent entity's table.
                string fieldName = dependentProperty.PropertyDBMapDescriptor.FieldName;
                var elem = new SearchElement
                {
                    PropertyName = principalPropertyName,
                    Comparer = SearchComparer.Equal,
                    Value = value,
                    UniqueId = association,
                    FieldName = fieldName
                };
                wheres.AddSearch(elem);
            }
            // The query targets the dependent entity's descriptor, which may be resolved through
            // an external biz handler.
            IEntityDescriptor entityDescriptor = GetDependentDescriptor(relation);
            return new QueryInfo(entityDescriptor, wheres);
        }
        /// <summary>
        /// FieldName and UniqueId are written onto the request's own search elements, and QueryInfo
        /// keeps that same group. The request object is therefore changed by this call.
        /// </summary>
        internal static QueryInfo CreateQueryInfo(SimpleSearchRequestInfo info, IEntityDescriptor descriptor)
        {
            if (info == null) throw new ArgumentNullException("info");
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            IList<IPropertyDescriptor> properties = descriptor.Properties.ToList();
            int countIndex = 0;
            AddFieldNameForSearches(info.Expression, ref countIndex, properties);

            IDictionary<IPropertyDescriptor, SearchResultOrderMode> ordering = new Dictionary<IPropertyDescriptor, SearchResultOrderMode>();
            // Ordering properties that are unknown or not DB-mapped are skipped after the warning
            // TakeDescriptorFromList logs. A property named twice makes Dictionary.Add throw
            // ArgumentException.
            foreach (var orderingProperty in info.OrderingProperties)
            {
                IPropertyDescriptor descriptorFromList = TakeDescriptorFromList(properties, orderingProperty.Key);
                if (descriptorFromList == null) continue;
                ordering.Add(descriptorFromList, orderingProperty.Value);
            }
            var queryInfo = new QueryInfo(descriptor, info.Expression)
                                {
                                    Ordering = ordering,
                                    Paging = info.EnablePaging ? info.Paging : null
                                };
            return queryInfo;
        }
        /// <summary>
        /// Prepares the same field names and numbering as CreateQueryInfo but with no ordering or
        /// paging, for use with CreateSqlStatement(count: true).
        /// </summary>
        internal static QueryInfo CreateQueryCount(SimpleSearchRequestInfo info, IEntityDescriptor descriptor)
        {
            if (info == null) throw new ArgumentNullException("info");
            if (descriptor == null) throw new ArgumentNullException("descriptor");

            int countIndex = 0;
            AddFieldNameForSearches(info.Expression, ref countIndex, descriptor.Properties.ToList());
            return new QueryInfo(descriptor, info.Expression);
        }
        /// <summary>
        /// The counter is passed by ref so numbering continues across nested groups. For example,
        /// elements A, (B, C), D get UniqueIds 0, 1, 2, 3, which gives unique parameter names
        /// across the whole tree.
        /// </summary>
        private static void AddFieldNameForSearches(SearchGroup group, ref int index, IList<IPropertyDescriptor> properties)
        {
            foreach (SearchNode item in group)
            {
                var subGroup = item as SearchGroup;
                if (subGroup != null)
                {
                    AddFieldNameForSearches(subGroup, ref index, properties);
                }
                else
                {
                    var search = (SearchElement)item;
                    IPropertyDescriptor descriptorFromList = TakeDescriptorFromList(properties, search.PropertyName);
                    search.FieldName = descriptorFromList.PropertyDBMapDescriptor.FieldName;
                    search.UniqueId = index++;
                }
            }
        }
        private static IPropertyDescriptor TakeDescriptorFromList(IEnumerable<IPropertyDescriptor> properties, string propertyName)
        {
            // Matching ignores case, so "name" finds "Name". SingleOrDefault throws
            // InvalidOperationException if two properties differ only in case.
            var descriptor = properties.SingleOrDefault(d =>
                                string.Equals(propertyName, d.PropertyName, StringComparison.InvariantCultureIgnoreCase));
            if (descriptor == null)
            {
                Logger.Warn("descriptor not found for where property '{0}'", propertyName);
                return null;
            }
            if (!descriptor.IsDBMapped)
            {
                Logger.Warn("descriptor not dbmapped for where property '{0}'", propertyName);
                return null;
            }
            return descriptor;
        }

        /// <summary>
        /// The collection type comes from the descriptor's type-set activation info and is created
        /// with its parameterless constructor. The parent is set before the entities are added.
        /// </summary>
        internal static IEntityCollection AsEntityCollection(IEntityDescriptor descriptor, IEnumerable<BaseEntity> list, IEntity parentEntity)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            if (list == null) throw new ArgumentNullException("list");

            Type type = descriptor.TypeSetInfoDescriptor.Activation.ResolveType();
            var entityCollection = (IEntityCollection)Activator.CreateInstance(type);
            entityCollection.ParentEntity = parentEntity;
            foreach (var entity in list)
                entityCollection.Add(entity);
            return entityCollection;
        }
        #endregion

        #region Metadata Support

        internal static IEntityDescriptor GetDescriptor(SimpleSearchRequestInfo info)
        {
            if (info == null) throw new ArgumentNullException("info");

            string entitySetName = info.EntitySetName;
            if (string.IsNullOrEmpty(entitySetName)) throw new ArgumentException("EntitySetName empty");

            // Drops the last three characters of the set name to get the entity name. A name
            // shorter than three characters makes Substring throw ArgumentOutOfRangeException, and
            // exactly three gives an empty name, which GetDescriptor rejects.
            string entityName = entitySetName.Substring(0, entitySetName.Length - 3);
            return GetDescriptor(entityName);
        }
        private static IEntityDescriptor GetDescriptor(string entityName)
        {
            if (string.IsNullOrEmpty(entityName)) throw new ArgumentNullException("entityName");

            IDescriptorProvider provider = DescriptorProvider.Instance;

            IEntityDescriptor entityDescriptor = provider.FindDescriptorsFromEntityName(entityName);
            if (entityDescriptor != null) return entityDescriptor;
            string message = string.Format("entity descriptor not found for EntityName: '{0}'", entityName);
            throw new ArgumentException(message);
        }
        /// <summary>
        /// With no external biz handler, the dependent entity is looked up by name. Otherwise the
        /// biz handler's root entity is used, and it must carry the same entity name (exact,
        /// case-sensitive match) or the call throws.
        /// </summary>
        internal static IEntityDescriptor GetDependentDescriptor(IRelationDescriptor relation)
        {
            if (relation == null) throw new ArgumentNullException("relation");

            IDescriptorProvider provider = DescriptorProvider.Instance;
            var dependentDescriptor = relation.DependentEntityDescriptor;
            string dependentEntityName = dependentDescriptor.EntityName;
            string externalBizHandlerName = relation.ExternalBizHandlerName;

            if (string.IsNullOrEmpty(externalBizHandlerName))
            {
                // This path returns the provider result unchecked, so it can be null, unlike the
                // private GetDescriptor, which throws when nothing is found.
                return provider.FindDescriptorsFromEntityName(dependentEntityName);
            }

            var bizDescriptor = provider.FindDescriptorsFromBizName(externalBizHandlerName);
            var entityDescriptor = bizDescriptor.EntityRoot;
            string entityName = entityDescriptor.EntityName;
            if (!string.Equals(entityName, dependentEntityName))
            {
                string message = string.Format("expected ExternalBiz with EntityName='{0}' but was with EntityName='{1}'",
                                               dependentEntityName, entityName);
                throw new ArgumentOutOfRangeException(message);
            }
            return entityDescriptor;
        }

        #endregion

        #region Cloning

        /// <summary>
        /// Makes a deep copy by writing the object graph to memory with BinaryFormatter and reading
        /// it back. Every object reachable from source must be serializable, not only T.
        /// </summary>
        public static T Clone<T>(T source)
        {
            // The type check comes before the null check, so a null source of a non-serializable T
            // still throws.
            if (!typeof(T).IsSerializable)
            {
                throw new ArgumentException("The type must be serializable", "source");
            }

            IFormatter formatter;
            // Don't serialize a null object, simply return the default for that object
            if (ReferenceEquals(source, null))
            {
                return default(T);
            }
            
            formatter = new BinaryFormatter();
            using (Stream stream = new MemoryStream())
            {
                formatter.Serialize(stream, source);
                // The stream must be rewound after writing, or Deserialize would start reading at
                // the end and fail.
                stream.Seek(0, SeekOrigin.Begin);
                return (T)formatter.Deserialize(stream);
            }
        }

        #endregion

        #region Type mapping

        /// <summary>
        /// Gives the same per-key Equal tests as CreateQueryInfo(BaseKey, ...), but reads values
        /// from an entity and uses the key list the caller passes in. It performs no null checks.
        /// </summary>
        public static SearchGroup CreateSearchGroup(BaseEntity entity, IList<IPropertyDescriptor> keys)
        {
            var wheres = new SearchGroup();
            for (int i = 0; i < keys.Count; i++)
            {
                var property = keys[i];
                object value = entity.GetPropertyValue(property.PropertyName);
                string fieldName = property.PropertyDBMapDescriptor.FieldName;

                var elem = new SearchElement
                {
                    PropertyName = property.PropertyName,
                    Comparer = SearchComparer.Equal,
                    Value = value,
                    UniqueId = i,
                    FieldName = fieldName
                };
                wheres.AddSearch(elem);
            }
            return wheres;
        }
        /// <summary>
        /// Expects a flat group: Cast throws InvalidCastException on a nested SearchGroup. Unlike
        /// CreateQueryParams, elements with a null value still get a parameter, bound as
        /// DBNull.Value.
        /// </summary>
        public static void AddParametersFromSearchGroup(IDbCommand command, SearchGroup wheres)
        {
            var list = wheres.Cast<SearchElement>().ToList();

            foreach (SearchElement element in list)
            {
                IDbDataParameter p = command.CreateParameter();
                p.ParameterName = GetParamName(element);

                object value = GetParamValue(element);

                p.Value = value ?? DBNull.Value;
                command.Parameters.Add(p);
            }
        }

        public static string GetParamName(SearchElement elem)
        {
            if (elem == null) throw new ArgumentNullException("elem");
            if (string.IsNullOrEmpty(elem.FieldName)) throw new ArgumentException("FieldName null", "elem");
            return string.Format("{0}_{1}", elem.UniqueId, elem.FieldName);
        }
        /// <summary>
        /// Shapes the bound value to match the operator CreateComparison chose. Equal/NotEqual pass
        /// the value through, null included, and range comparers turn null into an empty string.
        /// </summary>
        private static object GetParamValue(SearchElement elem)
        {
            if (elem == null) throw new ArgumentNullException("elem");

            switch (elem.Comparer)
            {
                case SearchComparer.Equal:
                case SearchComparer.NotEqual:
                    return elem.Value;

                case SearchComparer.LessThan:
                case SearchComparer.LessThanOrEqual:
                case SearchComparer.GreaterThan:                    
                case SearchComparer.GreaterThanOrEqual:
                    return elem.Value ?? string.Empty;

                case SearchComparer.Contains:
                case SearchComparer.NotContains:
                    // For example, Contains with "ab" binds "%ab%". A null value gives "%%", which
                    // LIKE matches against any non-null text.
                    return string.Format("%{0}%", elem.Value ?? string.Empty);

                case SearchComparer.BeginsWith:
                    // BeginsWith with "ab" binds "ab%".
                    return string.Format("{0}%", elem.Value ?? string.Empty);

                case SearchComparer.IContains:
                    // IContains with "ab" binds "%ab", a pattern anchored at the end of the text.
                    // Where compares it against the right-trimmed column.
                    return string.Format("%{0}", elem.Value ?? string.Empty);

                default:
                    string message = string.Format("comparer not supported: {0}", elem.Comparer);
                    throw new ArgumentOutOfRangeException(message);
            }
        }

        #endregion
    }
}
