/*
 * Sends one company's projects to the warehouse web API as tag-detail records of type PROGETTO.
 * The full pass lists every project code as text, and the differential pass lists the distinct
 * codes queued for this session and entity type. Each code is used whole: it is looked up for its
 * description and passed through as the record code. Queued rows are then marked sent in a single
 * update.
 */
using System;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class ProjectSynchPlug : IEntitySynchPlug
    {
        Guid _syncSessionID;
        const int _entityType = 9;
        long _companyCode;
        string _connectionString;

        public ProjectSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandDiffSynch(System.Data.SqlClient.SqlConnection connection)
        {
            // State 1 marks rows still to be sent, and GROUP BY returns each queued code once.
            return new System.Data.SqlClient.SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandFullSynch(System.Data.SqlClient.SqlConnection connection)
        {
            string sCommand = @"
                SELECT
	                CAST(PD68_CODPROG AS NVARCHAR(25)) AS WM99_ITEMCODE
                FROM
	                PD68_PROGETTI
                WHERE
	                PD68_DITTA_CG18 = @company
                ORDER BY
	                PD68_CODPROG ASC
            ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            string sCommand = @"
                SELECT
                     PD68_DESCRPROG
                FROM
	                PD68_PROGETTI
                WHERE
	                PD68_DITTA_CG18 = @company
	                AND PD68_CODPROG = @project
                ORDER BY
	                PD68_CODPROG ASC
            ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);
            // The code is bound as a parameter and compared with PD68_CODPROG directly, without
            // the CAST used to build it.
            command.Parameters.AddWithValue("@project", code);

            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // Uses the same endpoint and record type as lines and nodes, told apart by typeCode;
            // unlike nodes, no refCode is given.
            return new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.TagDetailCOImportDTO(
                companyCg18: _companyCode,
                typeCode: "PROGETTO",
                code: code,
                description: dataReader.NullableGetString("PD68_DESCRPROG"),
                operationType: SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType.Write
                );
        }

        public string GetMarkAsSentCommandText()
        {
            // Sets state 2 on every queued row for this session, company and entity type, so the
            // differential query's state 1 filter no longer returns them.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
               $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/TagDetailCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
