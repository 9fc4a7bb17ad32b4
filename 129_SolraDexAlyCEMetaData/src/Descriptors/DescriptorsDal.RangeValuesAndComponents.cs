/*
 * Reads metadata from a SQL Server database with Dapper, each method opening and disposing its own
 * connection wrapped from the current server session. A range lookup picks its SQL by the UI
 * culture's two-letter code. For "it" it reads descriptions from one text table. For any other
 * code it joins the language table by ISO 639 code to the localized texts. Range names with the
 * extended-attribute prefix take a separate path: the attribute's data type picks a value column,
 * that column is queried with its descriptions, and the dynamic rows become items. The other
 * methods are single-query lookups of names of ranges, biz, components and groups, filtered on
 * IsRemoved = 0.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Linq;
using System.Threading;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Managers.Filtering;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Server.Dal;
using SolraDex.AlyCE.Server.MetaData.Base.Descriptors;
using Dapper;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        #region IDescriptorsDal Members

        /// <summary>
        /// Restituisce il range chiamato rangeName
        /// </summary>
        /// <param name="rangeName">nome del range</param>
        /// <returns>collezione di tutti gli elementi del range</returns>
        /// <exception cref="System.ArgumentNullException">errore se rangeName non ha valore o non viene avvalorato</exception>
        public RangeValueCollection GetRangeValueCollection(string rangeName)
        {
            if (string.IsNullOrEmpty(rangeName))
                throw new ArgumentNullException("rangeName");



            // Prefixed names are not looked up in FW_META_RANGEVALUE at all; they go to the
            // extended-attribute loader, which strips the prefix to get the attribute id.
            if (rangeName.StartsWith(AttributiEstesiRangevaluePrefix))
                return this.GetRangeValueCollectionAttributiEstesi(rangeName);
            else
            {
                var sqlCommand = string.Empty;
                // The two-letter code drives both the choice of SQL text and the @languageId
                // parameter; for example "it-IT" gives "it" and the Italian query, while "en-US"
                // gives "en" and the language join.
                var languageId = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName;
                if (string.Equals("it", languageId))
                {
                    // The batch holds two statements read in order by QueryMultiple: the range
                    // header first, then its items. The LEFT OUTER JOIN keeps items that have no
                    // text row, leaving their Description null.
                    sqlCommand = @"
SELECT 
    [RangeName]
   ,[RangeBaseType]
   ,[IsRemoved]
   ,[ComponentName]
FROM [FW_META_RANGEVALUE] 
WHERE [RangeName] = @rangeName 
AND [IsRemoved] = 0;

SELECT 
    rw.[RangeCode] AS [Code]
   ,rw.[RangeValue] AS [Value]
   ,t.[FW1A_OBBERA] AS [Description]
FROM FW_META_RANGEVALUES rw
LEFT OUTER JOIN [FW1A_TESTIITA] t
    ON rw.[DescriptionId] = t.[FW1A_IDTESTO]
WHERE rw.[RangeName] = @rangeName
AND rw.[IsRemoved] = 0
ORDER BY rw.[IsDefault] DESC, rw.[NumOrder];";
                }
                else
                {
                    // The INNER JOIN on MG52_LINGUE is not tied to the item rows, so it only
                    // filters: if no language row has the ISO code @languageId, the item statement
                    // returns nothing. If one does, the LEFT OUTER JOIN keeps untranslated items
                    // with a null Description.
                    sqlCommand = @"
SELECT 
    [RangeName]
   ,[RangeBaseType]
   ,[IsRemoved]
   ,[ComponentName]
FROM [FW_META_RANGEVALUE] 
WHERE [RangeName] = @rangeName 
AND [IsRemoved] = 0;

SELECT 
    rw.[RangeCode] AS [Code]
   ,rw.[RangeValue] AS [Value]
   ,t.[FW1D_TESTOLINGUA] AS [Description]
FROM FW_META_RANGEVALUES rw
INNER JOIN MG52_LINGUE mg
	ON mg.[MG52_ISO639] = @languageId 
LEFT OUTER JOIN [FW1D_TESTILINGUA] t
    ON rw.[DescriptionId] = t.[FW1D_IDTESTO_FW1A]	
    AND mg.[MG52_CODLINGUA] = t.[FW1D_CODLINGUA_MG52]
WHERE rw.[RangeName] = @rangeName
AND rw.[IsRemoved] = 0
ORDER BY rw.[IsDefault] DESC, rw.[NumOrder];";
                }


                // The connection and the multi-result reader are both disposed at the end of this
                // block. The result sets must be read in statement order, header before items.
                using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
                using (var result = connectionProvider.Connection.QueryMultiple(
                    sqlCommand,
                    new
                    {
                        rangeName = rangeName,
                        languageId = languageId,
                    }))
                {
                    // SingleOrDefault gives null when no active header row exists, and throws
                    // InvalidOperationException if more than one active row shares the name.
                    MetaRangeValue descriptor = result.Read<MetaRangeValue>().SingleOrDefault();
                    if (descriptor == null)
                    {
                        // A missing range is reported as ArgumentException, separate from the
                        // ArgumentNullException for a null or empty name; the item result set is
                        // never read in this case.
                        throw new ArgumentException(string.Format("Non è stato recuperato alcun range con il nome {0} con la lingua {1}!", rangeName, languageId));
                    }
                    else
                    {
                        // ToList materializes the rows so they can be edited in place below and
                        // then used twice, for DefaultItem and for AddRange.
                        var items = result.Read<RangeValueItem>().ToList();
                        foreach (var item in items)
                        {
                            // Items with a missing or empty description show their code instead;
                            // for example an item with Code "A1" and no text row ends up with
                            // Description "A1".
                            if (string.IsNullOrEmpty(item.Description))
                            {
                                item.Description = item.Code;
                            }
                        }

                        // The stored number is cast straight to the enum; C# allows a value with
                        // no named member, which then passes through without error.
                        var rangeValueType = (RangeValueType)descriptor.RangeBaseType;
                        // Items are sorted with IsDefault DESC, so the first item is the default. A
                        // range with no items comes back empty, with no default item.
                        var range = new RangeValueCollection()
                        {
                            Name = rangeName,
                            ValueType = rangeValueType,
                            DefaultItem = items.FirstOrDefault(),
                            ComponentName = descriptor.ComponentName,
                        };
                        range.AddRange(items);
                        return range;
                    }
                }
            }
        }

        /// <summary>
        /// Builds the collection for an extended attribute. The prefix is removed with Replace,
        /// which drops every occurrence in the name, not only the leading one. The data type lookup
        /// runs on its own connection, which is closed before the value query opens another. The
        /// result is always typed String and has no ComponentName.
        /// </summary>
        private RangeValueCollection GetRangeValueCollectionAttributiEstesi(string rangeName)
        {
            var idAttributo = rangeName.Replace(AttributiEstesiRangevaluePrefix, string.Empty);
            string tipoValore = GetTipoValoreFromAttributoEsteso(idAttributo);

            IList<RangeValueItem> items = null;
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var conn = connectionProvider.Connection;
                var languageId = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName;
                var sqlCommand = string.Empty;
                // In the Italian query the description comes from CO5D_DESCR on the values table
                // itself. The value column is spliced in with string.Format because a column name
                // cannot be an SQL parameter; its text comes only from the fixed switch in
                // GetTipoValoreFromAttributoEsteso. Rows are sorted by CO5D_FLGDEFAULT DESC.
                if (string.Equals("it", languageId))
                {
                    sqlCommand = string.Format(@"
SELECT CO5D_DESCR , {0}
FROM [CO5D_VALATTRIBUTI] 
WHERE CO5D_IDATTRIBUTO_CO5B = @idAttributo
ORDER BY CO5D_FLGDEFAULT DESC;", tipoValore);

                    // buffered: true loads every row before the connection is disposed. The
                    // non-generic Query returns dynamic rows that CreateRangeValuesFromQueryResult
                    // reads column by column.
                    var result = conn.Query(
                        sqlCommand,
                        new { idAttributo = idAttributo },
                        buffered: true);

                    items = CreateRangeValuesFromQueryResult(tipoValore, result);
                }
                else
                {
                    // For other languages the description is CO5E_DESCR from the localized table.
                    // The LEFT OUTER JOIN keeps values that have no translation, and their null
                    // description later becomes an empty string. Unlike the main range path, it
                    // does not fall back to the code.
                    sqlCommand = string.Format(@"
SELECT val.{0} , lang.CO5E_DESCR
FROM [CO5D_VALATTRIBUTI] val
INNER JOIN MG52_LINGUE mg
	ON mg.[MG52_ISO639] = @languageId
LEFT OUTER JOIN CO5E_VALATTRIBUTILNG lang
    ON val.CO5D_IDVALATTRIBUTO = lang.CO5E_IDVALATTRIBUTO_CO5D	
    AND mg.[MG52_CODLINGUA] = lang.CO5E_CODLINGUA_MG52
WHERE val.CO5D_IDATTRIBUTO_CO5B = @idAttributo
ORDER BY val.CO5D_FLGDEFAULT DESC
", tipoValore);

                    var result = conn.Query(
                        sqlCommand,
                        new { languageId = languageId, idAttributo = idAttributo },
                        buffered: true);

                    items = CreateRangeValuesFromQueryResult(tipoValore, result);
                }
            }

            // The type is String whatever the value column holds, because
            // CreateRangeValuesFromQueryResult turns every value into text. DefaultItem is the
            // first row, which the CO5D_FLGDEFAULT DESC sort puts first; with no rows it stays
            // null.
            var rangeValueType = RangeValueType.String;
            var range = new RangeValueCollection()
            {
                Name = rangeName,
                ValueType = rangeValueType,
                DefaultItem = items.FirstOrDefault(),
            };
            range.AddRange(items);

            return range;
        }

        /// <summary>
        /// Maps each dynamic row to an item by column name. The column named tipoValore supplies
        /// both Code and Value, and either CO5D_DESCR or CO5E_DESCR supplies Description. Any other
        /// column is ignored, and a row lacking a column leaves that field null.
        /// </summary>
        private IList<RangeValueItem> CreateRangeValuesFromQueryResult(string tipoValore, IEnumerable<dynamic> result)
        {
            IList<RangeValueItem> items = new List<RangeValueItem>();
            foreach (dynamic dynamicRange in result)
            {
                // Dapper's dynamic rows implement IDictionary<string, object>, so this cast lets
                // the loop walk the columns by name.
                IDictionary<string, object> dynamicRangeProperties = dynamicRange;
                string code = null, description = null;
                foreach (var dynamicRangeProperty in dynamicRangeProperties)
                {
                    var dynamicRangePropertyName = dynamicRangeProperty.Key;
                    // A null column value becomes an empty string so that ToString is never called
                    // on null. Non-string values such as numbers and dates are turned into text by
                    // ToString, which follows the current culture's formatting.
                    var dynamicRangePropertyValue = dynamicRangeProperty.Value ?? string.Empty;
                    string dynamicRangePropertyValueAsString = dynamicRangePropertyValue as string;
                    var dynamicRangePropertyValueConvertedToString = dynamicRangePropertyValueAsString ?? dynamicRangePropertyValue.ToString();

                    // string.Equals is ordinal and case-sensitive, so the column name returned by
                    // the query must match tipoValore exactly.
                    if (string.Equals(dynamicRangePropertyName, tipoValore))
                    {
                        code = dynamicRangePropertyValueConvertedToString;
                    }

                    if (string.Equals(dynamicRangePropertyName, "CO5D_DESCR"))
                    {
                        description = dynamicRangePropertyValueConvertedToString;
                    }

                    if (string.Equals(dynamicRangePropertyName, "CO5E_DESCR"))
                    {
                        description = dynamicRangePropertyValueConvertedToString;
                    }
                }

                // Code and Value are the same text, since extended attributes have no separate
                // stored value.
                var item = new RangeValueItem()
                {
                    Code = code,
                    Value = code,
                    Description = description,
                };
                items.Add(item);
            }

            return items;
        }

        /// <summary>
        /// Reads the attribute's data type code and maps "0" to "3" onto one of four CO5D value
        /// column names. FirstOrDefault takes the first row if several match. Any other code, or no
        /// attribute row (null), matches no case and leaves tipoValore at its initial value.
        /// </summary>
        private string GetTipoValoreFromAttributoEsteso(string idAttributo)
        {
            var tipoValore = string.Empty;
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var tipoDato = connectionProvider.Connection.Query<string>(@"
SELECT CO5B_INDTIPODATO
FROM CO5B_ANAGATTRIBUTI
WHERE [CO5B_IDATTRIBUTO] = @idAttributo;",
                new
                {
                    idAttributo = idAttributo
                },
                buffered: true).FirstOrDefault();

                switch (tipoDato)
                {
                    case "0": tipoValore = "CO5D_VALORESTR"; break;
                    case "1": tipoValore = "CO5D_VALORENUM"; break;
                    case "2": tipoValore = "CO5D_VALORENOTA"; break;
                    case "3": tipoValore = "CO5D_VALOREDATA"; break;
                }
            }

            return tipoValore;
        }

        /// <summary>
        /// Restituisce tutti i nomi dei Range (RangeValues) presenti
        /// </summary>
        /// <returns>tutti i nomi dei Range (RangeValues) presenti</returns>
        public IList<string> GetRangeValueCollectionList()
        {
            // Only active ranges are returned; with no ORDER BY, the order of names is whatever
            // the database returns.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [RangeName] 
FROM [FW_META_RANGEVALUE] 
WHERE [IsRemoved] = 0;";

                return connectionProvider.Connection.Query<string>(sqlCommand).ToList();
            }
        }

        /// <summary>
        /// Restituisce tutti i nomi dei Bis presenti
        /// </summary>
        /// <param name="componentName">nome del componente</param>
        /// <returns>tutti i nomi dei Bis presenti in componentName</returns>
        public IList<string> GetBizList(string componentName)
        {
            // Lists active biz names for one component. A null componentName is sent as an SQL
            // NULL, and "= NULL" matches no rows, so the list comes back empty.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [BizName] 
FROM [FW_META_BIZ] 
WHERE ComponentName = @ComponentName 
AND IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { ComponentName = componentName }).ToList();
            }
        }

        /// <summary>
        /// Restituisce tutti i nomi dei componenti presenti
        /// </summary>
        /// <returns>tutti i nomi dei componenti presenti</returns>
        public IList<string> GetComponentList()
        {
            // Returns every active component name, from all groups.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [ComponentName] 
FROM [FW_META_COMPONENT]
WHERE IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand).ToList();
            }
        }

        /// <summary>
        /// Restituisce tutti i nomi dei componenti presenti
        /// </summary>
        public IList<string> GetComponentList(string groupName)
        {
            // Same query as the parameterless overload, narrowed to one group; a null groupName
            // matches no rows.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [ComponentName] 
FROM [FW_META_COMPONENT]
WHERE GroupName = @GroupName
AND IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { GroupName = groupName }).ToList();
            }
        }

        /// <summary>
        /// Restituisce tutti i nomi dei gruppi presenti
        /// </summary>
        /// <returns>tutti i nomi dei gruppi presenti</returns>
        public IList<string> GetGroupList()
        {
            // Only active groups are listed, in database order.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [GroupName]
FROM [FW_META_COMPONENT_GROUP]
WHERE IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand).ToList();
            }
        }

        /// <summary>
        /// Dato il nome di un componente restituisce il nome del groupo a cui appartiene
        /// </summary>
        /// <param name="componentName">nome del componente</param>
        /// <returns>il nome del gruppo</returns>
        public string GetGroupFromComponentName(string componentName)
        {
            // Returns null when the component has no active row; SingleOrDefault throws if several
            // active rows share the name.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [GroupName] 
FROM [FW_META_COMPONENT]
WHERE ComponentName = @ComponentName
AND IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { ComponentName = componentName }).SingleOrDefault();
            }
        }

        /// <summary>
        /// Dato il nome di un Biz restituisce il nome del gruppo a cui il comonente appartiene
        /// </summary>
        /// <param name="bizName">nome del Biz</param>
        /// <returns>il nome del gruppo</returns>
        public string GetGroupFromBizName(string bizName)
        {
            // The inner SELECT is used as a single value, so SQL Server raises an error if more
            // than one active biz has the name. If none does, the comparison with NULL matches
            // nothing and the method returns null.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [GroupName]
FROM [FW_META_COMPONENT]
WHERE 
ComponentName = 
(
    SELECT [ComponentName] 
	FROM [dbo].[FW_META_BIZ] 
	WHERE BizName = @BizName 
	AND IsRemoved = 0
)
AND IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { BizName = bizName }).SingleOrDefault();
            }
        }

        /// <summary>
        /// Dato il nome di un Biz restituisce il nome del componente a cui appartiene
        /// </summary>
        /// <param name="bizName">nome del Biz</param>
        /// <returns>il nome del componente</returns>
        public string GetComponentFromBizName(string bizName)
        {
            // Unlike FindComponentNameFromBizName, this does not reject a null or empty name; that
            // case just yields no row and null.
            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [ComponentName]
FROM [FW_META_BIZ]
WHERE BizName = @BizName
AND IsRemoved = 0";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { BizName = bizName }).SingleOrDefault();
            }
        }

        /// <summary>
        /// Returns null when no active biz has this name; SingleOrDefault throws if several do.
        /// </summary>
        public MetaBiz RetrieveMetaBiz(string bizName)
        {
            if (string.IsNullOrEmpty(bizName))
                throw new ArgumentNullException("bizName");

            MetaBiz descriptor;

            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var conn = connectionProvider.Connection;

                var sqlCommand = @"
SELECT 
     [BizName]
    ,[RootEntityName]
    ,[IsRemoved]
    ,[ComponentName]
    ,[BaseClassName]
    ,[EmbeddedBizType] 
FROM [FW_META_BIZ] 
WHERE [BizName] = @bizName 
AND [IsRemoved] = 0;";
                descriptor = conn.Query<MetaBiz>(sqlCommand, new { bizName = bizName }).SingleOrDefault();
            }

            return descriptor;
        }

        /// <summary>
        /// Restituisce l'entity
        /// </summary>
        /// <param name="entityName">nome dell'entity</param>
        /// <returns>MetaEntity per l'entity chiamata entityName</returns>
        /// <exception cref="ArgumentNullException">se entityName non ha valore o non viene avvalorato</exception>
        public MetaEntity RetrieveMetaEntity(string entityName)
        {
            // Dapper maps columns by name, so the aliases fill BaseEntityName and CertainlyBizName
            // from BaseEntity and BizName.
            if (string.IsNullOrEmpty(entityName))
                throw new ArgumentNullException("entityName");

            MetaEntity descriptor;

            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var conn = connectionProvider.Connection;

                var sqlCommand = @"
SELECT 
     [EntityName]
    ,[HierarchyType]
    ,[BaseEntity] AS BaseEntityName
    ,[BizName] AS CertainlyBizName
    ,[IsRemoved]
    ,[ExtendedAttributesType]
    ,[TPHPropertyName]
    ,[TPHDiscriminatorValue]
    ,[EmbeddedEntityType]
    ,[ShortDescriptionId] 
    ,[DescriptionId] 
    ,[InfoLineId] 
FROM [FW_ENTITY_DEFINITION] 
WHERE [EntityName] = @entityName 
AND [IsRemoved] = 0;";
                descriptor = conn.Query<MetaEntity>(sqlCommand, new { entityName = entityName }).SingleOrDefault();

                // FillEntity is called inside the using block while the connection is still open,
                // and it is called even when SingleOrDefault found no row and descriptor is null.
                FillEntity(descriptor);

                return descriptor;
            }
        }

        /// <summary>
        /// Restituisce il Biz che ha come root l'entity indicata
        /// </summary>
        /// <param name="rootEntityName">nome dell'entity root</param>
        /// <returns>il MetaBiz trovato oppure null</returns>
        /// <exception cref="ArgumentNullException">se rootEntityName non ha valore o non viene avvalorato</exception>
        public MetaBiz RetriveMetaBizFromEntityRoot(string rootEntityName)
        {
            // Works in two steps: it finds the active biz whose root is this entity, then loads it
            // through RetrieveMetaBiz. RetrieveMetaBiz wraps its own connection while this one is
            // still open. It returns null when no biz name is found, and SingleOrDefault throws if
            // several active biz share the root entity.
            if (string.IsNullOrEmpty(rootEntityName))
                throw new ArgumentNullException("rootEntityName");

            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var conn = connectionProvider.Connection;

                var sqlCommand = @"
SELECT [BizName] 
FROM [FW_META_BIZ] 
WHERE [RootEntityName] = @rootEntityName
AND [IsRemoved] = 0;";
                var bizName = conn.Query<string>(sqlCommand, new { rootEntityName = rootEntityName }).SingleOrDefault();
                if (string.IsNullOrEmpty(bizName))
                    return null;

                return RetrieveMetaBiz(bizName);
            }
        }

        /// <summary>
        /// Trova il componente che appartiene al biz
        /// </summary>
        /// <param name="bizName">nome del Biz col quale filtrare</param>
        /// <returns>il nome del componente</returns>
        public string FindComponentNameFromBizName(string bizName)
        {
            // The same lookup as GetComponentFromBizName, but a null or empty name is rejected
            // before any query runs.
            if (string.IsNullOrEmpty(bizName))
                throw new ArgumentNullException("bizName");

            using (IWrappedConnectionProvider connectionProvider = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sqlCommand = @"
SELECT [ComponentName] 
FROM [FW_META_BIZ] 
WHERE [BizName] = @bizName 
AND [IsRemoved] = 0;";

                return connectionProvider.Connection.Query<string>(sqlCommand, new { bizName = bizName }).SingleOrDefault();
            }
        }

        #endregion
    }
}
