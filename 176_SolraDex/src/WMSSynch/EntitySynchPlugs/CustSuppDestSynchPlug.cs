/*
 * Exports rows of MG22_CLIFORDEST for one company as CustSuppDestCHImportDTO objects. Each key has
 * three parts (type|code|destination), built by the full-sync query or read from the session's
 * pending driver rows. getDTOCommand and GetDTO parse the key identically, turning the first two
 * parts into numbers, so diff codes must use the same format. GetDTO takes the key fields from the
 * parsed code and the address and contact fields from the current row of the reader produced by
 * getDTOCommand. GetCustSuppIDFromCode works apart from this flow, on its own connection opened
 * from the stored connection string.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    class CustSuppDestSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Value matched against WM99_INDTIPO to select and flag only this plug's driver rows.
        /// </summary>
        private const int _entityType = 8;
        private long _companyCode;
        private String _connectionString;

        public CustSuppDestSynchPlug(Guid syncSessionID, long companyCode, String connectionString)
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
            // Builds keys like 1|1234|5: type, code and destination converted to text, joined with
            // pipes and ordered by the same three columns.
            var queryText = @"
                SELECT
	                CONVERT(NVARCHAR(1), MG22_TIPOCF_CG44) 
		                + '|' + CONVERT(NVARCHAR(8), MG22_CLIFOR_CG44) 
		                + '|' + CONVERT(NVARCHAR(4), MG22_CODDESTIN) AS WM99_ITEMCODE
                FROM
	                MG22_CLIFORDEST
                WHERE
	                MG22_DITTA_CG18 = @company
                ORDER BY
	                MG22_TIPOCF_CG44
	                , MG22_CLIFOR_CG44
	                , MG22_CODDESTIN
            ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // Tracing 1|1234|5 gives indType 1 as a short, custSuppCode 1234 as an int, and
            // destCode as the string 5. A non-numeric first or second part throws FormatException,
            // a value beyond the type's range throws OverflowException, and fewer than two
            // separators throws IndexOutOfRangeException.
            var codes = code.Split('|');
            var indType = short.Parse(codes[0]);
            var custSuppCode = int.Parse(codes[1]);
            var destCode = codes[2];

            var queryText = @"
                SELECT
	                MG22_DESTRAGSOC
	                , MG22_DESTIND
	                , MG22_DESTCAP
	                , MG22_DESTCITTA
	                , MG22_DESTPROV
	                , MG22_DESTTEL
	                , MG22_DESTCELL
	                , MG22_DESTEMAIL
	                , MG22_DESTNOTE
                FROM
	                MG22_CLIFORDEST
                WHERE
	                MG22_DITTA_CG18 = @company
	                AND MG22_TIPOCF_CG44 = @indType
	                AND MG22_CLIFOR_CG44 = @custSuppCode
	                AND MG22_CODDESTIN = @destCode
                ORDER BY
	                MG22_TIPOCF_CG44
	                , MG22_CLIFOR_CG44
	                , MG22_CODDESTIN
                ";
            var command = new SqlCommand(queryText, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            // AddWithValue infers the SQL type from the parsed CLR values, so the type goes as
            // smallint and the code as int rather than as text; the destination stays a string.
            command.Parameters.AddWithValue("@indType", indType);
            command.Parameters.AddWithValue("@custSuppCode", custSuppCode);
            command.Parameters.AddWithValue("@destCode", destCode);

            return command;
        }

        public BaseImportDTO GetDTO(String code, SqlDataReader dataReader)
        {
            // Parses the key again because getDTOCommand does not select the key columns, so they
            // cannot be read from the row.
            var codes = code.Split('|');
            var indType = short.Parse(codes[0]);
            var custSuppCode = int.Parse(codes[1]);
            var destCode = codes[2];

            // Every text field uses NullableGetString, so a NULL column in the destination row
            // does not stop the DTO from being built.
            return new CustSuppDestCHImportDTO(ImportOperationType.Write, _companyCode,
                indType, custSuppCode, destCode, dataReader.NullableGetString("MG22_DESTRAGSOC"), dataReader.NullableGetString("MG22_DESTIND"), dataReader.NullableGetString("MG22_DESTCAP"), dataReader.NullableGetString("MG22_DESTCITTA"),
                dataReader.NullableGetString("MG22_DESTPROV"), dataReader.NullableGetString("MG22_DESTTEL"), dataReader.NullableGetString("MG22_DESTCELL"), dataReader.NullableGetString("MG22_DESTEMAIL"), dataReader.NullableGetString("MG22_DESTNOTE"));
        }

        public String GetMarkAsSentCommandText()
        {
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public String GetSendQueryString(String wmsWebApiEnvironment, String wmsWebApiApplicationUser)
        {
            // Relative import path, with environment and user inserted as given.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/CustSuppDestCH/import?user={wmsWebApiApplicationUser}";
        }


        /// <summary>
        /// Looks up CG44_IDCLIFOR for a company, type and code on a new connection built from
        /// _connectionString, separate from the connection handed to the other methods.
        /// </summary>
        private int GetCustSuppIDFromCode(long companyCode, short indType, int custSuppCode)
        {
            int custSuppID;

            SqlConnection conn = new SqlConnection(_connectionString);
            conn.Open();
            SqlCommand cmd = conn.CreateCommand();
            String queryText = @"
                SELECT
	                CG44_IDCLIFOR
                FROM
	                CG44_CLIFOR
                WHERE
	                CG44_DITTA_CG18 = @company
	                AND CG44_TIPOCF = @indType
	                AND CG44_CLIFOR = @custSuppCode
                ";

            cmd.CommandText = queryText;
            cmd.Parameters.AddWithValue("@company", companyCode);
            cmd.Parameters.AddWithValue("@indType", indType);
            cmd.Parameters.AddWithValue("@custSuppCode", custSuppCode);
            
            SqlDataReader reader = cmd.ExecuteReader();

            // Only the first matching row is read, and GetInt32 requires that column to hold a
            // non-null int.
            if (reader.Read())
            {
                custSuppID = reader.GetInt32(0);
            } else
            {
                System.Console.WriteLine("Recupero ID cliente non riuscito");
                Logger.Log.Error("Recupero ID cliente non riuscito");
                throw new Exception();
            }

            cmd.Dispose();
            conn.Dispose();

            return custSuppID;
        }

    }
}
