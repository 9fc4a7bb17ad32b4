/*
 * Exports records of PD25_COMMESSA for one company as TagDetailCOImportDTO objects, restricted to
 * rows whose PD25_CODSOTCOMM is 0. The record code is the whole key. It comes from either the
 * session's pending driver rows or the full company list, is looked up by getDTOCommand, and is
 * paired in GetDTO with PD25_DESCR from the reader's current row. The mark-as-sent update and API
 * path follow the same pattern as the other plugs here.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    class CustOrderSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Value matched against WM99_INDTIPO in the diff query and the update.
        /// </summary>
        private const int _entityType = 12;
        private long _companyCode;
        private String _connectionString;

        public CustOrderSynchPlug(Guid syncSessionID, long companyCode, String connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Returns this session's state-1 codes once each, in ascending order.
            var command = new SqlCommand($@"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = @syncSessionID AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
            command.Parameters.AddWithValue("@syncSessionID", _syncSessionID.ToString());
            return command;
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Only rows with PD25_CODSOTCOMM = 0 are listed. getDTOCommand applies the same
            // filter, so each listed code can find its row.
            var queryText = @"
                SELECT
	                CAST(PD25_CODCOMMESSA AS NVARCHAR(25)) AS WM99_ITEMCODE
                FROM
	                PD25_COMMESSA
                WHERE
	                PD25_DITTA_CG18 = @company
                    AND PD25_CODSOTCOMM = 0
                ORDER BY
	                PD25_CODCOMMESSA ASC
            ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            var queryText = @"
                SELECT
                    PD25_DESCR
                FROM
	                PD25_COMMESSA
                WHERE
	                PD25_DITTA_CG18 = @company
                    AND PD25_CODCOMMESSA = @commessa
	                AND PD25_CODSOTCOMM = 0
                ORDER BY
	                PD25_CODCOMMESSA ASC
            ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            // The code is bound exactly as it came from the code list, with no trimming or
            // parsing.
            command.Parameters.AddWithValue("@commessa", code);
            return command;
        }

        public BaseImportDTO GetDTO(String code, SqlDataReader dataReader)
        {
            // The tag kind is the fixed literal COMMESSA, and the five trailing arguments are
            // null. Only the description comes from the row.
            return new TagDetailCOImportDTO(_companyCode, ("COMMESSA"), code, dataReader.NullableGetString("PD25_DESCR"), ImportOperationType.Write, null, null, null, null, null);
        }

        public String GetMarkAsSentCommandText()
        {
            // Sets state 2 on all driver rows of this session, company and type, with the GUID
            // embedded inline in its default format.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public String GetSendQueryString(String wmsWebApiEnvironment, String wmsWebApiApplicationUser)
        {
            // Relative import path, with environment and user inserted as given.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/TagDetailCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
