/*
 * Supplies article variants (entity type 3) to the WMS sync, each identified by a composite key
 * 'masterpart|option'. The full synch builds that key from base-language MG87_ARTDESC rows with a
 * non-empty option, while the diff synch reads keys from the driver table. getDTOCommand and
 * GetDTO both split the key back on '|' to query the description row and fill a PartCOImportDTO.
 * The session's driver rows of type 3 are then flagged sent.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class PartSynchPlug : IEntitySynchPlug
    {
        private string _connectionString;
        private Guid _syncSessionID;
        private const int _entityType = 3;

        private long _companyCode;

        public PartSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }


        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            return new SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Concatenation yields keys such as 'ART1' + '|' + 'RED' = 'ART1|RED', and GROUP BY
            // returns each article/option pair once, ordered by article and then option.
            string cmdText =
                @"
                        SELECT
	                        MG87_CODART_MG66 + '|' + MG87_OPZIONE_MG5E
                        FROM
	                        MG87_ARTDESC
                        WHERE
	                        MG87_DITTA_CG18 = @company
	                        AND MG87_OPZIONE_MG5E <> ''
	                        AND MG87_LINGUA_MG52 = ''
                        GROUP BY
	                        MG87_CODART_MG66
	                        , MG87_OPZIONE_MG5E
                        ORDER BY
	                        MG87_CODART_MG66
	                        , MG87_OPZIONE_MG5E
                        ";

            SqlCommand cmd = new SqlCommand(cmdText, connection);
            cmd.Parameters.AddWithValue("@company", _companyCode);
            return cmd;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // componente chiave porta anche il codice part (opzione) come codmascherato + | + part
            string[] codKeys = code.Split('|');
            // Requires a '|' in the key, otherwise codKeys[1] throws IndexOutOfRangeException, and
            // a null code throws before the split. An article code that itself contains '|' would
            // shift the pieces, so other values would be queried.
            string masterpart = codKeys[0];
            string part = codKeys[1];

            // Selects the base-language description row (empty MG87_LINGUA_MG52) of one
            // article/option pair; all three key values are passed as parameters.
            string cmdText =
                @"
                    SELECT
	                    MG87_CODART_MG66
	                    , MG87_OPZIONE_MG5E
	                    , MG87_DESCART
	                    , MG87_DESCARTEST
	                    , MG87_NOTEART
                        , MG87_GUID
                    FROM
	                    MG87_ARTDESC
                    WHERE
	                    MG87_DITTA_CG18 = @company
	                    AND MG87_CODART_MG66 = @masterPart
	                    AND MG87_OPZIONE_MG5E = @part
	                    AND MG87_LINGUA_MG52 = ''
                    ";

            SqlCommand cmd = new SqlCommand(cmdText, connection);
            cmd.Parameters.AddWithValue("@company", _companyCode);
            cmd.Parameters.AddWithValue("@masterPart", masterpart);
            cmd.Parameters.AddWithValue("@part", part);
            return cmd;
        }

        /// <summary>
        /// Splits the key the same way as getDTOCommand. The masterpart and option in the DTO come
        /// from the key, the texts and GUID come from the reader row, and the company is passed as
        /// a long.
        /// </summary>
        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            // componente chiave porta anche il codice part (opzione) come codmascherato + | + part
            string[] codKeys = code.Split('|');

            return
                new PartCOImportDTO(ImportOperationType.Write
                    , _companyCode
                    , codKeys[0]    // masterpart
                    , codKeys[1]    // part
                    , dataReader.NullableGetString("MG87_DESCART")
                    , dataReader.NullableGetString("MG87_DESCARTEST")
                    , dataReader.NullableGetString("MG87_NOTEART")
                    , dataReader.NullableGetGuid("MG87_GUID"));
        }

        /// <summary>
        /// Flags all of this session's driver rows for the company with type 3 as sent (state 2),
        /// so later diff queries, which select state 1, skip them.
        /// </summary>
        public string GetMarkAsSentCommandText()
        {
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                    $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        /// <summary>
        /// Relative path of the variant import endpoint, with the environment and user inserted as
        /// given.
        /// </summary>
        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/PartCO/import?user={wmsWebApiApplicationUser}";
        }

    }
}
