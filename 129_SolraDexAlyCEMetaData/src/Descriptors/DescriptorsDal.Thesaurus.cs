/*
 * Looks up localized description texts by numeric id, using Dapper queries on a connection taken
 * from the current server session. Italian reads one table directly, while every other language
 * joins a language table on the culture's two-letter ISO code. The single-descriptor
 * RetrieveDescriptions gathers its short, full and info-line ids into one call to the batched
 * overload, which splits the ids into chunks of 2000 before querying. Other lookups go the other
 * way: from a text to its code, from a DTO name to its component, and from a menu entry id to the
 * text codes tied to it.
 */
using System.Threading;
using System;
using System.Data.Common;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Collections.Generic;
using System.Transactions;
using Dapper;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Extensions;
using SolraDex.AlyCE.Common.ObjectPersister;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Shared.Filtering;
using SolraDex.AlyCE.Shared.Metadata.Descriptions;
using SolraDex.AlyCE.Shared.Metadata.Descriptions.Base;
using SolraDex.AlyCE.Shared.Messages;
using SolraDex.AlyCE.Shared.Translation;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        #region Static

        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Follows the DTO to its entity, then the entity to its biz, then the biz to its
        /// component, skipping removed DTOs. Single throws unless exactly one row matches, so both
        /// an unknown DTO and an ambiguous join fail here.
        /// </summary>
        private string ReadComponentNameByDTOName(string dtoName)
        {
            if (string.IsNullOrEmpty(dtoName))
            {
                throw new ArgumentNullException("dtoName");
            }

            using (IWrappedConnectionProvider cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                return cp.Connection.Query<string>(@"
SELECT cmp.ComponentName
FROM FW_DTO_DEFINITION as dto
INNER JOIN FW_ENTITY_DEFINITION AS ed
  ON ed.EntityName = dto.EntityName
INNER JOIN FW_META_BIZ AS biz
  ON biz.BizName = ed.BizName
INNER JOIN FW_META_COMPONENT AS cmp
  ON cmp.ComponentName = biz.ComponentName
WHERE dto.DTOName = @dtoName
AND dto.IsRemoved = 0;",
                    new { dtoName })
                    .Single();
            }
        }   

        #endregion

        #region Descriptions

        /// <summary>
        /// Uses the thread's current UI culture, so the language follows whoever is calling.
        /// </summary>
        public IDescriptions RetrieveDescriptions(IDescriptionsId descriptions)
        {
            CultureInfo ci = Thread.CurrentThread.CurrentUICulture;
            return RetrieveDescriptions(descriptions, ci);
        }

        /// <summary>
        /// Builds the three texts of a descriptor and falls back to DefaultDescription for each id
        /// that is missing or 0. For example, short id 5, description id null and info line id 0
        /// query only id 5; the short text comes from row 5 and the other two get the default.
        /// </summary>
        public IDescriptions RetrieveDescriptions(IDescriptionsId descriptions, CultureInfo ci)
        {
            if (descriptions == null)
            {
                throw new ArgumentNullException("descriptions");
            }
            if (ci == null)
            {
                throw new ArgumentNullException("ci");
            }

            string defaultDescription = descriptions.DefaultDescription;
            if (string.IsNullOrEmpty(defaultDescription))
            {
                throw new ArgumentException("DefaultDescription should be not null", "descriptions");
            }

            // simple case
            if (!descriptions.ShortDescriptionId.HasValue &&
                !descriptions.DescriptionId.HasValue &&
                !descriptions.InfoLineId.HasValue)
            {
                return new Descriptions
                {
                    ShortDescription = defaultDescription,
                    Description = defaultDescription,
                    InfoLine = defaultDescription
                };
            }

            // actual retrieve
            IList<ThesaurusItem> arr = RetrieveDescriptions(
                new[] { descriptions.ShortDescriptionId, descriptions.DescriptionId, descriptions.InfoLineId }, ci);
            IDescriptions lib = new Descriptions();

            if (descriptions.ShortDescriptionId.HasValue && descriptions.ShortDescriptionId.Value != 0)
            {
                // Single throws when the requested language has no row for this id, or more than
                // one, so a missing translation is an exception and does not fall back to the
                // default.
                lib.ShortDescription = arr.Single(l => l.Key == descriptions.ShortDescriptionId.Value).Value;
            }
            else
            {
                lib.ShortDescription = defaultDescription;
            }
            if (descriptions.DescriptionId.HasValue && descriptions.DescriptionId.Value != 0)
            {
                lib.Description = arr.Single(l => l.Key == descriptions.DescriptionId.Value).Value;
            }
            else
            {
                lib.Description = defaultDescription;
            }
            if (descriptions.InfoLineId.HasValue && descriptions.InfoLineId.Value != 0)
            {
                lib.InfoLine = arr.Single(l => l.Key == descriptions.InfoLineId.Value).Value;
            }
            else
            {
                lib.InfoLine = defaultDescription;
            }

            return lib;
        }

        public IList<ThesaurusItem> RetrieveDescriptions(IEnumerable<long?> ids)
        {
            CultureInfo ci = Thread.CurrentThread.CurrentUICulture;
            return RetrieveDescriptions(ids, ci);
        }

        /// <summary>
        /// Returns an empty list for null ids or when every id is null or 0. Duplicate ids are
        /// kept, so a text can appear more than once in the result.
        /// </summary>
        public IList<ThesaurusItem> RetrieveDescriptions(IEnumerable<long?> ids, CultureInfo ci)
        {
            if (ci == null)
            {
                throw new ArgumentNullException("ci");
            }

            var lst = new List<ThesaurusItem>(); 
            if (ids == null)
            {
                return lst;
            }

            var arr = (from id in ids where id.HasValue && id.Value != 0 select id.Value).ToArray();
            if (arr.Length == 0)
            {
                return lst;
            }

            // Each query carries at most 2000 ids in its IN list, which keeps it below SQL
            // Server's limit of 2100 parameters per command. For 4500 ids, the chunks start at 0,
            // 2000 and 4000. The last chunk copies 500 ids, and the remaining slots of the
            // 2000-slot array stay 0.
            for (int i = 0; (i * 2000) < arr.Length; i++)
            {
                var sub = new long[2000];
                int start = i * 2000;
                int length = Math.Min(2000, arr.Length - start);
                Array.Copy(arr, start, sub, 0, length);
                IEnumerable<ThesaurusItem> thesaurusList = InternalRetrieveDescriptions(sub, ci);
                lst.AddRange(thesaurusList);
            }

            // The result is wrapped as read-only, so callers cannot add to the list they receive.
            return new System.Collections.ObjectModel.ReadOnlyCollection<ThesaurusItem>(lst);
        }

        private static IEnumerable<ThesaurusItem> InternalRetrieveDescriptions(long[] arr, CultureInfo ci)
        {
            string languageId = ci.TwoLetterISOLanguageName;
            string sql;
            // The comparison is ordinal and case-sensitive, unlike the one in
            // RetrieveCodeFromDescription, so it relies on TwoLetterISOLanguageName returning
            // lowercase.
            if (string.Equals("it", languageId))
            {
                sql = @"
SELECT
     [FW1A_IDTESTO] AS [Key]
    ,[FW1A_OBBERA] AS Value
    ,NULL AS [IdVoceTS]
    ,0 AS [Pers]
FROM [FW1A_TESTIITA]
WHERE [FW1A_IDTESTO] IN @ids;";
            }
            else
            {
                sql = @"
SELECT
     [FW1D_IDTESTO_FW1A] AS [Key]
    ,[FW1D_TESTOLINGUA] AS Value
    ,[FW1D_IDVOCETS_FW50] AS [IdVoceTS]
    ,[FW1D_FLGPERS] AS [Pers]
FROM [FW1D_TESTILINGUA]
INNER JOIN MG52_LINGUE
	ON [MG52_CODLINGUA] = [FW1D_CODLINGUA_MG52]
WHERE [MG52_ISO639] = @languageId
AND [FW1D_IDTESTO_FW1A] IN @ids;";
            }

            // Dapper's Query buffers by default, so the rows are read in full before the
            // connection is disposed at the end of the using block.
            using (IWrappedConnectionProvider cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                IEnumerable<ThesaurusItem> items =
                    cp.Connection.Query<ThesaurusItem>(sql, new { ids = arr, languageId });
                return items;
            }
        }

        /// <summary>
        /// Matches the exact text in the given language. When several ids share that text, the
        /// descending order makes FirstOrDefault return the highest id, and the result is 0 when
        /// nothing matches.
        /// </summary>
        public long RetrieveCodeFromDescription(string description, CultureInfo ci)
        {
            if (ci == null)
            {
                throw new ArgumentNullException("ci");
            }

            string languageId = ci.TwoLetterISOLanguageName;
            string sql;
            if (string.Equals("IT", languageId, StringComparison.OrdinalIgnoreCase))
            {
                sql = @"
SELECT 
     [FW1A_IDTESTO] AS [Key]
FROM [FW1A_TESTIITA] 
WHERE [FW1A_OBBERA] = @description
ORDER BY [FW1A_IDTESTO] DESC;";
            }
            else
            {
                sql = @"
SELECT 
     [FW1D_IDTESTO_FW1A] AS [Key]
FROM [FW1D_TESTILINGUA] 
INNER JOIN MG52_LINGUE 
	ON [MG52_CODLINGUA] = [FW1D_CODLINGUA_MG52]
WHERE [MG52_ISO639] = @languageId
AND [FW1D_TESTOLINGUA] = @description
ORDER BY [FW1D_IDTESTO_FW1A] DESC;";
            }

            using (IWrappedConnectionProvider cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                return cp.Connection.Query<long>(sql, new { description, languageId }).FirstOrDefault();
            }
        }

        #endregion Descriptions

        /// <summary>
        /// Finds the Italian text ids whose programs sit in containers linked to the given menu
        /// entry id. 0 is accepted, only negative ids throw, and no match yields an empty list.
        /// </summary>
        public IList<long> RetrieveCodesFromIdVociTS(long idVoceTS)
        {
            if (idVoceTS < 0)
            {
                throw new ArgumentException("idVoceTS < 0", "idVoceTS");
            }

            using (IWrappedConnectionProvider cp = ServerSession.Current.ConnectionProvider.Wrap())
            {
                DbConnection conn = cp.Connection;
                var args = new { idVoceTS };
                // Query<long> maps the first column of each row, so the Id alias has no effect on
                // the mapping.
                var keys = conn.Query<long>(
                    @"
SELECT [FW1A_IDTESTO] AS [Id]
FROM [FW1A_TESTIITA]
INNER JOIN [FW1B_TESTIPROG]
    ON [FW1B_IDTESTO_FW1A] = [FW1A_IDTESTO]
INNER JOIN [FW1C_CONTAINTESTI]
    ON [FW1C_IDCONTAINER] = [FW1B_IDCONTAINER_FW1C]
INNER JOIN [FW1G_CONTMENU]
    ON [FW1G_IDCONTAINER_FW1C] = [FW1C_IDCONTAINER]
WHERE [FW1G_IDVOCETS_FW50] = @idVoceTS
ORDER BY FW1G_IDVOCETS_FW50;
", args);
                return keys.ToList();
            }
        }
    }
}
