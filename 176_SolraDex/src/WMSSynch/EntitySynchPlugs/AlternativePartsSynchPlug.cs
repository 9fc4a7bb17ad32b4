/*
 * Turns rows of MG84_ARTALTER for one company into AlternativePartsCOImportDTO objects, and
 * supplies the API path and the driver-table update that go with them. Item codes come from one of
 * two queries: the session's pending driver rows (diff) or every MG84 row of the company (full).
 * Both give the same pipe-joined four-part key. getDTOCommand and GetDTO each split that key the
 * same way. GetDTO reads only a flag column, so the reader it is given should sit on a row of the
 * command that getDTOCommand built for the same code.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    class AlternativePartsSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Value matched against WM99_INDTIPO, so the diff query and the mark-as-sent update only
        /// touch driver rows of this entity type.
        /// </summary>
        private const int _entityType = 16;
        private long _companyCode;
        private String _connectionString;

        public AlternativePartsSynchPlug(Guid syncSessionID, long companyCode, String connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Selects this session's driver rows that are still in state 1. GROUP BY collapses
            // repeated entries for one item code into a single code, and the codes come back in
            // ascending order.
            var command = new SqlCommand($@"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = @syncSessionID AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
            command.Parameters.AddWithValue("@syncSessionID", _syncSessionID.ToString());
            return command;
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Builds keys shaped effective part|effective option|alternative part|alternative
            // option| with a trailing separator, for example A100|01|B200|02|, which is the shape
            // getDTOCommand and GetDTO split.
            var queryText = @"
                SELECT
	                CONVERT(NVARCHAR(25), MG84_CODARTEFF_MG66) 
	                + '|' + CONVERT(NVARCHAR(20), MG84_OPZIONEEFF_MG5E) 
	                + '|' + CONVERT(NVARCHAR(25), MG84_CODARTALT_MG66) 
	                + '|' + CONVERT(NVARCHAR(20), MG84_OPZIONEALT_MG5E) + '|' AS WM99_ITEMCODE
                FROM
	                MG84_ARTALTER
                WHERE
	                MG84_DITTA_CG18 = @company
                ORDER BY
	                MG84_CODARTEFF_MG66
	                , MG84_OPZIONEEFF_MG5E
	                , MG84_CODARTALT_MG66
	                , MG84_OPZIONEALT_MG5E

            ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // Splitting A100|01|B200|02| gives five elements, and only the first four are used, so
            // the trailing separator is harmless. A key with fewer than three separators throws
            // IndexOutOfRangeException here.
            var codes = code.Split('|');
            var masterPartEffCode = codes[0];
            var partEffCode = codes[1];
            var masterPartAltCode = codes[2];
            var partAltCode = codes[3];

            var dataCommandText = @"
                SELECT
	                MG84_FLGALTERDIBA
	                , MG84_CODRAGALT
                FROM
	                MG84_ARTALTER
                WHERE
	                MG84_DITTA_CG18 = @company
	                AND MG84_CODARTEFF_MG66 = @masterparteff
	                AND MG84_OPZIONEEFF_MG5E = @parteff
	                AND MG84_CODARTALT_MG66 = @masterpartalt
                    AND MG84_OPZIONEALT_MG5E = @partalt
                ";

            var dataCommand = new SqlCommand(dataCommandText, connection);
            dataCommand.Parameters.AddWithValue("@company", _companyCode);
            dataCommand.Parameters.AddWithValue("@masterparteff", masterPartEffCode != null ? (object)masterPartEffCode : DBNull.Value);
            dataCommand.Parameters.AddWithValue("@parteff", partEffCode != null ? (object)partEffCode : DBNull.Value);
            dataCommand.Parameters.AddWithValue("@masterpartalt", masterPartAltCode != null ? (object)masterPartAltCode : DBNull.Value);
            dataCommand.Parameters.AddWithValue("@partalt", partAltCode != null ? (object)partAltCode : DBNull.Value);

            return dataCommand;
        }

        public BaseImportDTO GetDTO(String code, SqlDataReader dataReader)
        {
            var codes = code.Split('|');
            var masterPartEffCode = codes[0];
            var partEffCode = codes[1];
            var masterPartAltCode = codes[2];
            var partAltCode = codes[3];

            // All four key parts come from the code string rather than the reader; only
            // MG84_FLGALTERDIBA is read from the current row.
            return new AlternativePartsCOImportDTO(ImportOperationType.Write, _companyCode, masterPartEffCode, partEffCode, masterPartAltCode, partAltCode, dataReader.NullableGetShortFromDecimal("MG84_FLGALTERDIBA"));
        }

        public String GetMarkAsSentCommandText()
        {
            // Sets state 2 on all driver rows of this session, company and entity type, whatever
            // their previous state. The session GUID is written inline in its default hyphenated
            // form.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public String GetSendQueryString(String wmsWebApiEnvironment, String wmsWebApiApplicationUser)
        {
            // Relative path; the environment and user values are inserted as given.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/PartAltCH/import?user={wmsWebApiApplicationUser}";
        }
    }
}
