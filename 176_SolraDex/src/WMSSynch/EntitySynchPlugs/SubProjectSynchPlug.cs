/*
 * Sends sub-projects from PD69_SOTTOPROGETTI to the WMS synchronisation as tag details of type
 * "SOTTOPROGETTO". A full-synch key is "project|subproject" built from PD69_CODPROG_PD68 and
 * PD69_SOTPROG, for every sub-project of the company. Diff keys come from pending WM99_DRIVERSYNC
 * rows of the session. getDTOCommand splits the key to fetch the sub-project description. GetDTO
 * splits it again to place the sub-project code and its parent project code in a write DTO, which
 * goes to the shared TagDetailCO import path.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class SubProjectSynchPlug : IEntitySynchPlug
    {
        private Guid _syncSessionID;
        /// <summary>
        /// Matched against WM99_INDTIPO in the diff query and the mark-as-sent update.
        /// </summary>
        private const int _entityType = 10;
        private long _companyCode;
        private string _connectionString;

        public SubProjectSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }


        #region IEntitySynchPlug Members

        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            // Only status 1 rows are read, and GROUP BY returns an item code queued more than once
            // only once.
            return new SqlCommand(
                string.Format("SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{0}' AND WM99_INDTIPO = {1} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC",
                _syncSessionID,
                _entityType),
            connection);
        }

        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            // Unlike the sub-order query in SubCustOrderSynchPlug, no row is excluded by
            // sub-project value, so sub-project 0 is included when present.
            var query = @"
                SELECT
	                CAST(PD69_CODPROG_PD68 AS NVARCHAR(25)) 
                    + '|' + CAST(PD69_SOTPROG AS NVARCHAR(4)) AS WM99_ITEMCODE
                FROM
	                PD69_SOTTOPROGETTI
                WHERE
	                PD69_DITTA_CG18 = @company
                ORDER BY
	                PD69_CODPROG_PD68 ASC
                    , PD69_SOTPROG ASC
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // Example: "P7|2" splits into project "P7" and sub-project "2". A key without '|'
            // makes codes[1] throw IndexOutOfRangeException.
            var codes = code.Split('|');
            var projectCode = codes[0];//PD69_CODPROG_PD68
            var subProjectCode = codes[1];//PD69_SOTPROG

            var query = @"
                SELECT
                    PD69_DESCRSOTPROG
                FROM
	                PD69_SOTTOPROGETTI
                WHERE
	                PD69_DITTA_CG18 = @company
	                AND PD69_CODPROG_PD68 = @project
                    AND PD69_SOTPROG = @subproject
                ORDER BY
	                PD69_CODPROG_PD68 ASC
                    , PD69_SOTPROG ASC 
            ";

            var command = new SqlCommand(query, connection);
            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@project", projectCode);
            command.Parameters.AddWithValue("@subproject", subProjectCode);

            return command;
        }

        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            // Must split the key in the same way as getDTOCommand, so the tag matches the row the
            // reader was opened on.
            var codes = code.Split('|');
            var projectCode = codes[0];//PD69_CODPROG_PD68
            var subProjectCode = codes[1];//PD69_SOTPROG

            // The sub-project code becomes the tag code and the project code goes in as the ninth
            // argument; only the description is read from the reader.
            return new TagDetailCOImportDTO(
                _companyCode,
                "SOTTOPROGETTO",
                subProjectCode,
                dataReader.NullableGetString("PD69_DESCRSOTPROG"),
                 ImportOperationType.Write,
                null,
                null,
                null,
                projectCode,
                null
            );
        }

        public string GetMarkAsSentCommandText()
        {
            // Marks all rows of this session, company and type as status 2 in one update.
            return string.Format("UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{0}' AND ", _syncSessionID)
                   + string.Format("WM99_DITTA_CG18 = {0} AND WM99_INDTIPO = {1}", _companyCode, _entityType);
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            // Same TagDetailCO path as seasons and sub-orders; the "SOTTOPROGETTO" tag type set in
            // GetDTO is what distinguishes these records.
            return "/api/v1/" + wmsWebApiEnvironment + "/LO/TagDetailCO/import?user=" + wmsWebApiApplicationUser;
        }

        #endregion

    }
}
