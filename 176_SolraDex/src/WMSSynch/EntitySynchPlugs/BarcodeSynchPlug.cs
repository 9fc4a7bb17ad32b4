/*
 * Maps barcode rows of MG65_BARCODE for one company to BarcodeCOImportDTO objects, and supplies
 * the API path and the driver-table update for the session. The barcode itself is the whole key,
 * so nothing is split. A code from either the session's pending driver rows or the full company
 * list goes straight into getDTOCommand as the lookup value. GetDTO then builds the DTO from the
 * code plus the columns that command selects, read from the reader's current row.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    class BarcodeSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Value matched against WM99_INDTIPO to keep this plug to its own driver rows.
        /// </summary>
        private const int _entityType = 5;
        private long _companyCode;
        private String _connectionString;

        public BarcodeSynchPlug(Guid syncSessionID, long companyCode, String connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Pending (state 1) codes of this session, de-duplicated by GROUP BY and sorted
            // ascending.
            var command = new SqlCommand($@"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = @syncSessionID AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
            command.Parameters.AddWithValue("@syncSessionID", _syncSessionID.ToString());
            return command;
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Lists every barcode of the company cast to NVARCHAR(40), so each key reaches
            // getDTOCommand as a string.
            var queryText = @"
                SELECT
	                CAST(MG65_CODBARCODE AS NVARCHAR(40)) AS WM00_ITEMCODE
                FROM
	                MG65_BARCODE
                WHERE
	                MG65_DITTA_CG18 = @company
                ORDER BY
	                MG65_CODBARCODE ASC
                ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            var barcode = code;

            var dataCommandText = @"
                SELECT
	                MG65_CODART_MG66
	                , MG65_OPZIONE_MG5E
	                , MG65_FLGSTAMPA
	                , MG65_TIPOBARCODE_MG4B
	                , MG65_INDPROVEN
	                , MG65_NUMPZCONF
	                , MG65_FLGCHECKDIG
                FROM
	                MG65_BARCODE
                WHERE
	                MG65_DITTA_CG18 = @company
	                AND MG65_CODBARCODE = @barcode
";

            var dataCommand = new SqlCommand(dataCommandText, connection);
            dataCommand.Parameters.AddWithValue("@company", _companyCode);
            // The lookup uses the code exactly as received; only the copy placed in the DTO is
            // trimmed.
            dataCommand.Parameters.AddWithValue("@barcode", barcode);

            return dataCommand;
        }

        public BaseImportDTO GetDTO(String code, SqlDataReader dataReader)
        {
            // MG65_NUMPZCONF is read with SqlDataReader.GetDecimal, which throws on a database
            // NULL and requires a decimal column. The other fields go through the Nullable helpers
            // instead.
            return new BarcodeCOImportDTO(ImportOperationType.Write, _companyCode, code.Trim(), dataReader.NullableGetString("MG65_CODART_MG66"), dataReader.NullableGetString("MG65_OPZIONE_MG5E"), dataReader.NullableGetShortFromDecimal("MG65_FLGSTAMPA"),
                    dataReader.NullableGetShortFromDecimal("MG65_TIPOBARCODE_MG4B"),
                    dataReader.NullableGetShortFromDecimal("MG65_INDPROVEN"),
                    dataReader.GetDecimal(dataReader.GetOrdinal("MG65_NUMPZCONF")),
                    dataReader.NullableGetShortFromDecimal("MG65_FLGCHECKDIG")
                    );
        }

        public String GetMarkAsSentCommandText()
        {
            // Flags all driver rows of this session, company and type with state 2, so a later
            // diff query for the same session returns none of them.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public String GetSendQueryString(String wmsWebApiEnvironment, String wmsWebApiApplicationUser)
        {
            // Relative import path for barcodes, with environment and user inserted as given.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/BarcodeCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
