/*
 * Sends warehouses from MG58_DEPOSITI to the WMS synchronisation. In full synch, the inner join
 * with WM01_DEPOSITIWMS keeps only warehouses that also have a WM01 row for the same company and
 * code. Diff keys come from pending WM99_DRIVERSYNC rows of the session. getDTOCommand reads
 * MG58_DEPOSITI without that join, and GetDTO builds a write DTO from the key, the description and
 * the MG58_FLGFISC value. The DTO is posted to the WareHouseCO import path.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class WareHouseSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Matched against WM99_INDTIPO in the diff query and the mark-as-sent update.
        /// </summary>
        private const int _entityType = 6;
        private long _companyCode;
        private string _connectionString;

        public WareHouseSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }


        #region IEntitySynchPlug Members

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Only status 1 rows are read, and GROUP BY returns each pending item code once.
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
	                CAST(MG58_CODDEP AS NVARCHAR(2)) AS WM00_ITEMCODE
                FROM
	                MG58_DEPOSITI
	                INNER JOIN
	                WM01_DEPOSITIWMS
	                ON
	                MG58_DITTA_CG18 = WM01_DITTA_CG18
	                AND MG58_CODDEP = WM01_CODDEP_MG58
                WHERE
	                MG58_DITTA_CG18 = @company
                ORDER BY
	                MG58_CODDEP ASC
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            var query = @"
                SELECT
	                MG58_DESCRDEP
	                , MG58_FLGFISC
                FROM
	                MG58_DEPOSITI
                WHERE
	                MG58_DITTA_CG18 = @company
	                AND MG58_CODDEP = @warehouse
                ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            // The key is bound unchanged as @warehouse; it is not split, because a warehouse key
            // has a single part.
            command.Parameters.AddWithValue("@warehouse", code);

            return command;
        }

        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            // The key itself is used as the warehouse code. The description is read as a nullable
            // string and MG58_FLGFISC as a nullable decimal.
            return new WareHouseCOImportDTO(
                _companyCode,
                code,
                dataReader.NullableGetString("MG58_DESCRDEP"),
                dataReader.NullableGetDecimal("MG58_FLGFISC"),
                ImportOperationType.Write
            );
        }

        public string GetMarkAsSentCommandText()
        {
            // Sets status 2 on every row of this session, company and type in one statement.
            return string.Format("UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{0}' AND ", _syncSessionID)
                   + string.Format("WM99_DITTA_CG18 = {0} AND WM99_INDTIPO = {1}", _companyCode, _entityType);
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            // Environment and user are concatenated verbatim into the relative WareHouseCO import
            // path.
            return "/api/v1/" + wmsWebApiEnvironment + "/LO/WareHouseCO/import?user=" + wmsWebApiApplicationUser;
        }

        #endregion

    }
}
