/*
 * Feeds article substitutions from MG85_ARTSOST into the WMS synchronisation. Each substitution
 * pairs an effective article and option with a substitute article and option. Keys come either
 * from pending WM99_DRIVERSYNC rows of the current session (diff) or from every MG85_ARTSOST row
 * of the company (full). A full-synch key joins the four columns with '|', and getDTOCommand and
 * GetDTO split it back by position. GetDTO turns the row read for one key into a write DTO,
 * GetMarkAsSentCommandText flags the session's rows for this type, and GetSendQueryString gives
 * the import path.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class ReplacementPartsSynchPlug : IEntitySynchPlug
    {
        /// <summary>
        /// Formatted into the SQL text of the diff and mark-as-sent statements as a quoted string,
        /// so both address the same session's rows.
        /// </summary>
        private Guid _syncSessionID;
        /// <summary>
        /// Matched against WM99_INDTIPO, so every WM99_DRIVERSYNC statement here touches only this
        /// entity type's rows.
        /// </summary>
        private const int _entityType = 17; // PartSubCH
        private long _companyCode;
        private string _connectionString;

        public ReplacementPartsSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        #region IEntitySynchPlug Members

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Only status 1 rows are read, and GROUP BY returns an item code queued several times
            // only once.
            return new SqlCommand(
                string.Format("SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{0}' AND WM99_INDTIPO = {1} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC",
                _syncSessionID,
                _entityType),
            connection);
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Each key ends with a trailing '|', so splitting "A|1|B|2|" gives five parts with an
            // empty last one, and only indexes 0 to 3 are read.
            var query = @"
                SELECT
	                CONVERT(NVARCHAR(25), MG85_CODARTEFF_MG66) 
	                + '|' + CONVERT(NVARCHAR(20), MG85_OPZIONEEFF_MG5E) 
	                + '|' + CONVERT(NVARCHAR(25), MG85_CODARTSOST_MG66) 
	                + '|' + CONVERT(NVARCHAR(20), MG85_OPZIONESOST_MG5E) + '|' AS WM99_ITEMCODE
                FROM
	                MG85_ARTSOST
                WHERE
	                MG85_DITTA_CG18 = @company
                ORDER BY
	                MG85_CODARTEFF_MG66
	                , MG85_OPZIONEEFF_MG5E
	                , MG85_CODARTSOST_MG66
	                , MG85_OPZIONESOST_MG5E

            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // A key with fewer than four '|'-separated parts makes the indexing below throw
            // IndexOutOfRangeException.
            var codes = code.Split('|');
            var masterpartEffect = codes[0];
            var partEffect = codes[1];
            var masterpartSub = codes[2];
            var partSub = codes[3];

            var query = @"
                SELECT
	                MG85_DATASOST
                FROM
	                MG85_ARTSOST
                WHERE
	                MG85_DITTA_CG18 = @company
	                AND MG85_CODARTEFF_MG66 = @masterparteff
	                AND MG85_OPZIONEEFF_MG5E = @parteff
	                AND MG85_CODARTSOST_MG66 = @masterpartsos
                    AND MG85_OPZIONESOST_MG5E = @partsos
                ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@masterparteff", masterpartEffect);
            command.Parameters.AddWithValue("@parteff", partEffect);
            command.Parameters.AddWithValue("@masterpartsos", masterpartSub);
            command.Parameters.AddWithValue("@partsos", partSub);

            return command;
        }

        /// <summary>
        /// Splits the key exactly as getDTOCommand does; only the substitution date comes from the
        /// reader, as a nullable DateTime.
        /// </summary>
        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            var codes = code.Split('|');
            var masterpartEffect = codes[0];
            var partEffect = codes[1];
            var masterpartSub = codes[2];
            var partSub = codes[3];

            return new ReplacementPartsCOImportDTO(
                ImportOperationType.Write,
                _companyCode,
                masterpartEffect,
                partEffect,
                masterpartSub,
                partSub,
                dataReader.NullableGetDateTime("MG85_DATASOST")
            );
        }

        public string GetMarkAsSentCommandText()
        {
            // Sets status 2 on every row of this session, company and type at once, not only on
            // the item codes that were selected.
            return string.Format("UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{0}' AND ", _syncSessionID)
                   + string.Format("WM99_DITTA_CG18 = {0} AND WM99_INDTIPO = {1}", _companyCode, _entityType);
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            // Environment and user are concatenated verbatim into a relative path, with the user
            // passed as a query parameter.
            return "/api/v1/" + wmsWebApiEnvironment + "/LO/PartSubCH/import?user=" + wmsWebApiApplicationUser;
        }

        #endregion

    }
}
