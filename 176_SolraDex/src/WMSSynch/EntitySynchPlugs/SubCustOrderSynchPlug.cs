/*
 * Sends sub-orders of customer orders from PD25_COMMESSA to the WMS synchronisation as tag details
 * of type "SOTTOCOMMESSA". A full-synch key is "order|suborder" built from PD25_CODCOMMESSA and
 * PD25_CODSOTCOMM, and rows whose sub-order is 0 are left out. Diff keys are read from pending
 * WM99_DRIVERSYNC rows of the session. getDTOCommand and GetDTO both split the key on '|': the
 * first reads the description for that pair, and the second builds a write DTO from the key parts
 * plus that description.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class SubCustOrderSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Matched against WM99_INDTIPO in the diff query and the mark-as-sent update.
        /// </summary>
        private const int _entityType = 13;
        private long _companyCode;
        private string _connectionString;

        public SubCustOrderSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        #region IEntitySynchPlug Members

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Only status 1 rows are read, and each pending item code is returned once thanks to
            // GROUP BY.
            return new SqlCommand(
                string.Format("SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{0}' AND WM99_INDTIPO = {1} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC",
                _syncSessionID,
                _entityType),
            connection);
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // The PD25_CODSOTCOMM <> 0 filter keeps sub-order 0 out of full synch. The
            // NVARCHAR(25) and NVARCHAR(4) casts fix the width of each key part.
            var query = @"
                SELECT
	                CAST(PD25_CODCOMMESSA AS NVARCHAR(25)) 
                    + '|' + CAST(PD25_CODSOTCOMM AS NVARCHAR(4)) AS WM99_ITEMCODE
                FROM
	                PD25_COMMESSA
                WHERE
	                PD25_DITTA_CG18 = @company
                    AND PD25_CODSOTCOMM <> 0
                ORDER BY
	                PD25_CODCOMMESSA ASC
                    , PD25_CODSOTCOMM ASC
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // Example: "C100|3" splits into "C100" and "3". A key without '|' makes codes[1] throw
            // IndexOutOfRangeException.
            var codes = code.Split('|');
            var custOrderCode = codes[0];//PD25_CODCOMMESSA
            var subCustomerOrderCode = codes[1];//PD25_CODSOTCOMM

            var query = @"
                SELECT
                    PD25_DESCR
                FROM
	                PD25_COMMESSA
                WHERE
	                PD25_DITTA_CG18 = @company
	                AND PD25_CODCOMMESSA = @custorder
                    AND PD25_CODSOTCOMM = @subcustorder
                ORDER BY
	                PD25_CODCOMMESSA ASC
                    , PD25_CODSOTCOMM ASC 
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@custorder", custOrderCode);
            // The sub-order part is bound as a string and compared with PD25_CODSOTCOMM.
            command.Parameters.AddWithValue("@subcustorder", subCustomerOrderCode);

            return command;
        }

        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            var codes = code.Split('|');
            var custOrderCode = codes[0];//PD25_CODCOMMESSA
            var subCustomerOrderCode = codes[1];//PD25_CODSOTCOMM

            // The tag code is the sub-order part of the key rather than a reader column, and only
            // the description comes from the reader. The parent order code is passed as the ninth
            // argument.
            return new TagDetailCOImportDTO(
                _companyCode,
                "SOTTOCOMMESSA",
                subCustomerOrderCode,
                dataReader.NullableGetString("PD25_DESCR"),
                 ImportOperationType.Write,
                null,
                null,
                null,
                custOrderCode,
                null
            );
        }

        public string GetMarkAsSentCommandText()
        {
            // Marks every row of this session, company and type as status 2, regardless of which
            // codes were read.
            return string.Format("UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{0}' AND ", _syncSessionID)
                   + string.Format("WM99_DITTA_CG18 = {0} AND WM99_INDTIPO = {1}", _companyCode, _entityType);
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            // Shares the TagDetailCO path with the season and sub-project plugs; only the
            // "SOTTOCOMMESSA" tag type set in GetDTO tells these records apart.
            return "/api/v1/" + wmsWebApiEnvironment + "/LO/TagDetailCO/import?user=" + wmsWebApiApplicationUser;
        }

        #endregion

    }
}
