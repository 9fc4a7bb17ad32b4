/*
 * Exports rows of CG44_CLIFOR for one company as CustSuppCHImportDTO objects, joined to the
 * VCG16_CG44_ALLADATA view for CG16_RAGSOANAG. Keys are type|code pairs, built by the full-sync
 * query or read from the session's pending driver rows. getDTOCommand and GetDTO both parse them
 * the same way. GetDTO reads the CG16_RAGSOANAG and CG44_FLGATTIVO columns from the current row of
 * the reader that getDTOCommand produced. Marking the session's driver rows as sent and building
 * the API path follow the same pattern as the other plugs here.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    class CustSuppSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Value matched against WM99_INDTIPO in the diff query and the update.
        /// </summary>
        private const int _entityType = 7;
        private long _companyCode;
        private String _connectionString;

        public CustSuppSynchPlug(Guid syncSessionID, long companyCode, String connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // This session's state-1 codes, one per distinct value, ascending.
            var command = new SqlCommand($@"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = @syncSessionID AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
            command.Parameters.AddWithValue("@syncSessionID", _syncSessionID.ToString());
            return command;
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Keys look like 1|1234: the type converted to one character and the code to at most
            // eight, joined with a pipe.
            var queryText = @"
                SELECT
	                CONVERT(NVARCHAR(1), CG44_TIPOCF) 
		                + '|' + CONVERT(NVARCHAR(8), CG44_CLIFOR) AS WM99_ITEMCODE
                FROM
	                CG44_CLIFOR
                WHERE
	                CG44_DITTA_CG18 = @company
                ORDER BY
	                CG44_TIPOCF
	                , CG44_CLIFOR
                ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            var codes = code.Split('|');
            // For 1|1234, indType is 1 and custSuppCode is 1234. A non-numeric part throws
            // FormatException, and a key without a separator throws IndexOutOfRangeException.
            var indType = short.Parse(codes[0]);
            var custSuppCode = int.Parse(codes[1]);

            // The join keeps only view rows whose validity range contains the server's current
            // time, so an entry with no range covering now returns no row. If ranges overlap,
            // several rows can match, and they come back ordered by type and CG44_IDCLIFOR.
            var queryText = @"
                SELECT
	                CG44_TIPOCF
	                , CG16_RAGSOANAG
	                , CG44_FLGATTIVO
                FROM
	                CG44_CLIFOR
	                INNER JOIN
	                VCG16_CG44_ALLADATA
	                ON
	                CG44_DITTA_CG18 = VCG16_44_CF_DITTA
	                AND CG44_TIPOCF = VCG16_44_CF_TIPOCF
	                AND CG44_CLIFOR = VCG16_44_CF_CLIFOR
	                AND GETDATE() BETWEEN DATAINIZIOVALIDITA AND DATAFINEVALIDITA
                WHERE
	                VCG16_44_CF_DITTA = @company
                    AND CG44_TIPOCF = @indType
	                AND CG44_CLIFOR = @custSuppCode
                ORDER BY
	                CG44_TIPOCF
	                , CG44_IDCLIFOR
                ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@indType", indType);
            command.Parameters.AddWithValue("@custSuppCode", custSuppCode);

            return command;
        }

        public BaseImportDTO GetDTO(String code, SqlDataReader dataReader)
        {
            var codes = code.Split('|');
            var indType = short.Parse(codes[0]);
            var custSuppCode = int.Parse(codes[1]);

            // Type and code are taken from the parsed key rather than the CG44_TIPOCF column the
            // query returns. The remaining two fields go through the Nullable helpers, so NULLs
            // there are accepted.
            return new CustSuppCHImportDTO(ImportOperationType.Write, _companyCode,
                indType, custSuppCode,
                dataReader.NullableGetString("CG16_RAGSOANAG"), dataReader.NullableGetShortFromDecimal("CG44_FLGATTIVO"));
        }

        public String GetMarkAsSentCommandText()
        {
            // Flags every driver row of this session, company and type with state 2, so the next
            // diff query for the session skips them.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public String GetSendQueryString(String wmsWebApiEnvironment, String wmsWebApiApplicationUser)
        {
            // Relative import path, with environment and user inserted as given.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/CustSuppCH/import?user={wmsWebApiApplicationUser}";
        }
    }
}
