/*
 * Sends one company's project nodes to the warehouse web API as tag-detail records of type NODO.
 * Each code is a project and a node joined by a pipe. A full pass lists codes from the node table,
 * and a differential pass reads the distinct codes queued for this session and entity type. Both
 * the lookup and the mapping split the code again; the record carries the node as its code and the
 * project as its reference. Queued rows are then marked sent.
 */
using System;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class NodeSynchPlug : IEntitySynchPlug
    {
        Guid _syncSessionID;
        const int _entityType = 11;
        long _companyCode;
        string _connectionString;

        public NodeSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandDiffSynch(System.Data.SqlClient.SqlConnection connection)
        {
            return new System.Data.SqlClient.SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandFullSynch(System.Data.SqlClient.SqlConnection connection)
        {
            // Project P1 with node N5 yields P1|N5. Under SQL Server's default null concatenation,
            // a NULL in either column gives a NULL code.
            string sCommand = @"
                SELECT
                 CAST(PD0C_CODPROG_PD68 AS NVARCHAR(25)) 
                    + '|' + CAST(PD0C_CODNODO AS NVARCHAR(25)) AS WM99_ITEMCODE
                FROM
                 PD0C_NODO
                WHERE
                 PD0C_DITTA_CG18 = @company
                ORDER BY
                 PD0C_CODPROG_PD68 ASC
                    , PD0C_CODNODO ASC
            ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            // A code without a pipe throws IndexOutOfRangeException on the second part; any parts
            // after the first two are ignored.
            var primaryKeyParts = code.Split('|');
            var project = primaryKeyParts[0];
            var node = primaryKeyParts[1];

            // Only PD0C_DESCR is selected, the one column GetDTO reads.
            string sCommand = @"
                SELECT
                    PD0C_DESCR
                FROM
                 PD0C_NODO
                WHERE
                 PD0C_DITTA_CG18 = @company
                 AND PD0C_CODPROG_PD68 = @project
                    AND PD0C_CODNODO = @node
                ORDER BY
                 PD0C_CODPROG_PD68 ASC
                    , PD0C_CODNODO ASC
            ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@project", project);
            command.Parameters.AddWithValue("@node", node);
            
            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // The code is split again so the node becomes the record code and the project goes
            // into refCode; both come from the code, not the reader.
            var primaryKeyParts = code.Split('|');
            var project = primaryKeyParts[0];
            var node = primaryKeyParts[1];

            return new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.TagDetailCOImportDTO(
                companyCg18: _companyCode,
                typeCode: "NODO",
                code: node,
                description: dataReader.NullableGetString("PD0C_DESCR"),
                operationType: SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType.Write,
                refCode: project
                );
        }

        public string GetMarkAsSentCommandText()
        {
            // Marks all queued rows of this session, company and entity type as sent in a single
            // update.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
               $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/TagDetailCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
