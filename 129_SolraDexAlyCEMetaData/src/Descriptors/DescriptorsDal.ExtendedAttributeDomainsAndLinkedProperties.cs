/*
 * Builds metadata for extended attributes and manages linked-property records.
 * CreatePropertyDomainInfoAttributiEstesi turns one attribute row, given as a dynamic, into a
 * PropertyDomainInfo from its type code and mandatory flag. GetAttributiEstesiDescriptions looks
 * up that attribute's text for a language. GetLinkedProperties and InsertLinkedProperties read and
 * add rows of FW_ENTITY_ELEMENT_LINKED. Each query method opens its own connection through
 * ServerSession.Current.ConnectionProvider.Wrap() inside a using block, so a current server
 * session must exist when they are called.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using Dapper;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        /// <summary>
        /// Reads the type code from CO5B_INDTIPODATO and the mandatory flag from
        /// CO5B_INDOBBLIGATORIO on the dynamic row, then fills the type name, format, length and
        /// scale.
        /// </summary>
        private PropertyDomainInfo CreatePropertyDomainInfoAttributiEstesi(dynamic item)
        {
            PropertyDomainInfo propertyDomain = new PropertyDomainInfo();
            string systemTypeName = string.Empty;
            int id;
            int maxLenghtScale;
            int flagOb;
            id = item.CO5B_INDTIPODATO;
            flagOb = item.CO5B_INDOBBLIGATORIO;
            // Codes other than 0 to 3 leave SystemTypeName empty and GEType unset; the nullable
            // step below then wraps the empty name when the attribute is optional.
            switch (id)
            {
                case 0: //AlphaNumeric
                    // A null CO5B_NUMLUNG falls back to a MaxLength of 40. For example, a null
                    // length gives a String of MaxLength 40, while a length of 12 gives MaxLength
                    // 12.
                    if (item.CO5B_NUMLUNG != (int?)null)
                        maxLenghtScale = item.CO5B_NUMLUNG;
                    else
                        maxLenghtScale = 40;
                    systemTypeName = typeof(System.String).FullName;
                    propertyDomain.GEType = FormatTypeEnum.AlphaNumeric;
                    propertyDomain.MaxLength = maxLenghtScale;
                    break;

                case 1://Numeric
                    // For numerics CO5B_NUMLUNG is taken as the scale, not the length. Null or 0
                    // gives Int32 with scale 0, and 2 gives decimal with scale 2.
                    if (item.CO5B_NUMLUNG == (int?)null)
                        maxLenghtScale = 0;
                    else
                        maxLenghtScale = item.CO5B_NUMLUNG;
                    if (maxLenghtScale == 0)
                    {
                        systemTypeName = typeof(Int32).FullName;
                        propertyDomain.Scale = 0;
                    }
                    else
                    {
                        systemTypeName = typeof(decimal).FullName;
                        propertyDomain.Scale = maxLenghtScale;
                    }
                    propertyDomain.MaxLength = 9; //così per gestire gli arrotondamenti di scala
                    propertyDomain.GEType = FormatTypeEnum.Decimal;
                    break;

                // This code gets a fixed MaxLength of 4000, unlike code 0, which reads its length
                // from the row.
                case 2://String
                    systemTypeName = typeof(String).FullName;
                    propertyDomain.MaxLength = 4000;
                    propertyDomain.GEType = FormatTypeEnum.AlphaNumeric;
                    break;

                // Dates set no MaxLength or Scale, so those keep whatever PropertyDomainInfo
                // starts with.
                case 3://Data
                    systemTypeName = typeof(DateTime).FullName;
                    propertyDomain.GEType = FormatTypeEnum.DateTime;
                    break;
            }
            // Trattamento evenutalmente opzionale
            if (flagOb == 0 && !String.Equals(typeof(System.String).FullName, systemTypeName))
                systemTypeName = String.Format("System.Nullable`1[[{0}]]", systemTypeName);
            // When the mandatory flag is 0 and the type is not String, the name has been
            // turned into Nullable`1, e.g. System.Nullable`1[[System.DateTime]]. String is never
            // wrapped because it already accepts null.
            propertyDomain.SystemTypeName = systemTypeName;

            return propertyDomain;
        }

        /// <summary>
        /// Returns one Descriptions whose Description, InfoLine and ShortDescription all hold the
        /// same text. The text is the CO5C_DESCR for the attribute id in the language whose
        /// MG52_ISO639 equals lang.
        /// </summary>
        private Descriptions GetAttributiEstesiDescriptions(string lang, int id)
        {
            Descriptions descr = new Descriptions();
            string sql = @"
SELECT [CO5C_DESCR] AS Value
FROM [CO5C_ANAGATTRIBUTOLNG]
INNER JOIN MG52_LINGUE 
	ON [MG52_CODLINGUA] = [CO5C_CODLINGUA_MG52]
WHERE [MG52_ISO639] = @lang
AND [CO5C_IDATTRIBUTO_CO5B] = @id;";
            dynamic res;
            using (var cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var conn = cp.Connection;
                var parameters = new { lang, id };
                // Only the first matching row is used. With no match, FirstOrDefault yields a
                // default KeyValuePair, so Value is null and all three descriptions end up null.
                res = conn.Query<KeyValuePair<long, string>>(sql, parameters).FirstOrDefault();
            }
            string valore = (string)res.Value;

            descr.Description = valore;
            descr.InfoLine = valore;
            descr.ShortDescription = valore;

            return descr;
        }

        /// <summary>
        /// Returns a (linked entity name, linked property name) pair for each row whose root is
        /// entityName. Rows flagged IsRemoved are skipped.
        /// </summary>
        public IEnumerable<Tuple<string, string>> GetLinkedProperties(string entityName)
        {
            // An empty name is rejected the same way as null.
            if (string.IsNullOrEmpty(entityName))
                throw new ArgumentNullException("entityName");

            if (Logger.IsTraceEnabled())
                Logger.Trace(
                        "DescriptorProvider - Get linkedproperties for entity '{0}' ",
                        entityName);
            using (var cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                // ToList materialises the rows while the connection is still open, before the
                // using block disposes it.
                var res = cp.Connection.Query(@"
SELECT 
    [EntityNameLinked] AS entityName
   ,[PropertyNameLinked] AS propertyName
FROM [FW_ENTITY_ELEMENT_LINKED] 
WHERE [EntityNameRoot] = @entityName AND IsRemoved = 0;"
                        , new { entityName }).ToList();
                var retVal = new List<Tuple<string, string>>(res.Count);
                foreach (var i in res)
                {
                    string entityNameLinked = i.entityName;
                    string propertyNameLinked = i.propertyName;

                    var linked = new Tuple<string, string>(entityNameLinked, propertyNameLinked);
                    retVal.Add(linked);
                }
                return retVal;
            }
        }

        /// <summary>
        /// Adds a root, linked-entity, linked-property triple with IsRemoved set to 0. All three
        /// arguments must be non-empty.
        /// </summary>
        public void InsertLinkedProperties(string entityNameRoot, string entityNameLinked, string propertyNameLinked)
        {
            if (string.IsNullOrEmpty(entityNameRoot))
                throw new ArgumentNullException("entityNameRoot");
            if (string.IsNullOrEmpty(entityNameLinked))
                throw new ArgumentNullException("entityNameLinked");
            if (string.IsNullOrEmpty(propertyNameLinked))
                throw new ArgumentNullException("propertyNameLinked");
            using (var cp = ServerSession.Current.ConnectionProvider.Wrap())
            using (DbCommand cmd = cp.Connection.CreateCommand())
            {
                // The IF NOT EXISTS guard makes repeated calls with the same triple insert only
                // once. Its check ignores IsRemoved, so an existing row, even one marked removed,
                // blocks the insert and is left as it is.
                cmd.CommandText = @"
                        IF NOT EXISTS
                        (
	                        SELECT [Id]
	                        FROM [FW_ENTITY_ELEMENT_LINKED] 
	                        WHERE [EntityNameRoot] = @EntityNameRoot AND 
                            [EntityNameLinked] = @entityNameLinked AND
                            [PropertyNameLinked] = @PropertyNameLinked
                        )
	                    INSERT INTO [FW_ENTITY_ELEMENT_LINKED]
	                    (
		                    [EntityNameRoot], 
		                    [EntityNameLinked],
		                    [PropertyNameLinked],
                            [IsRemoved]
	                    )
	                    VALUES (@entityNameRoot,@entityNameLinked,@propertyNameLinked,0);";

                // The three parameters are added one by one on the raw DbCommand. Their names
                // match the @-placeholders used in the SQL text.
                DbParameter p = cmd.CreateParameter();
                p.ParameterName = "entityNameRoot";
                p.Value = entityNameRoot;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "entityNameLinked";
                p.Value = entityNameLinked;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "propertyNameLinked";
                p.Value = propertyNameLinked;
                cmd.Parameters.Add(p);

                cmd.ExecuteNonQuery();
            }  
        }
    }
}
