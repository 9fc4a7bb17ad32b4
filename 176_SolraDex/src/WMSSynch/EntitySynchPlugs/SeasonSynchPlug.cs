/*
 * Supplies seasons from MG5T_STAGIONI to the WMS synchronisation as tag details of type
 * "STAGIONE". The key is the season ID cast to text. Diff keys come from pending WM99_DRIVERSYNC
 * rows of the session, and full keys come from all of the company's seasons, ordered by season
 * code rather than by ID. getDTOCommand looks up one season by key, GetDTO wraps its code and
 * description in a write DTO, and the result goes to the TagDetailCO import path, which
 * SubCustOrderSynchPlug and SubProjectSynchPlug also use.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class SeasonSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Matched against WM99_INDTIPO in both the diff query and the mark-as-sent update.
        /// </summary>
        private const int _entityType = 14;
        private long _companyCode;
        private string _connectionString;

        public SeasonSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        #region IEntitySynchPlug Members

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Only status 1 rows are read, and GROUP BY returns each pending item code once even
            // when it is queued more than once.
            return new SqlCommand(
                string.Format("SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{0}' AND WM99_INDTIPO = {1} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC",
                _syncSessionID,
                _entityType),
            connection);
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            var query = @"
                SELECT
	                CAST(MG5T_IDSTAGIONE AS NVARCHAR(128)) AS WM99_ITEMCODE
                FROM
	                MG5T_STAGIONI
                WHERE
	                MG5T_DITTA_CG18 = @company
                ORDER BY
	                MG5T_CODICE ASC
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            var query = @"
                SELECT
                    MG5T_CODICE
                    , MG5T_DESCR
                FROM
	                MG5T_STAGIONI
                WHERE
	                MG5T_DITTA_CG18 = @company
	                AND MG5T_IDSTAGIONE = @seasonId
                ORDER BY
	                MG5T_IDSTAGIONE ASC
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            // The key text is bound as @seasonId and compared with MG5T_IDSTAGIONE, so it must be
            // the ID, not the MG5T_CODICE value.
            command.Parameters.AddWithValue("@seasonId", code);

            return command;
        }

        /// <summary>
        /// The key itself is not used here; code and description both come from the reader and may
        /// be null, and the five trailing arguments are null.
        /// </summary>
        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            return new TagDetailCOImportDTO(
                _companyCode,
                "STAGIONE",
                dataReader.NullableGetString("MG5T_CODICE"),
                dataReader.NullableGetString("MG5T_DESCR"),
                 ImportOperationType.Write,
                null,
                null,
                null,
                null,
                null
            );
        }

        public string GetMarkAsSentCommandText()
        {
            // Flags all of the session's rows for this company and type as status 2 in one
            // statement.
            return string.Format("UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{0}' AND ", _syncSessionID)
                   + string.Format("WM99_DITTA_CG18 = {0} AND WM99_INDTIPO = {1}", _companyCode, _entityType);
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return "/api/v1/" + wmsWebApiEnvironment + "/LO/TagDetailCO/import?user=" + wmsWebApiApplicationUser;
        }

        #endregion

    }
}
