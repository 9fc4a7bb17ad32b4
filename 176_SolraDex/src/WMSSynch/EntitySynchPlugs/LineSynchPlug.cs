/*
 * Sends one company's production lines to the warehouse web API as tag-detail records of type
 * LINEA. The full pass lists every line code, and the differential pass lists the distinct codes
 * queued for this session and entity type. Each code is looked up for its description and passed
 * through unchanged as the record code. Queued rows are then marked sent in a single update.
 */
using System;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    public class LineSynchPlug : IEntitySynchPlug
    {
        Guid _syncSessionID;
        const int _entityType = 15;
        long _companyCode;
        string _connectionString;

        public LineSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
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
            // The company code is written into the SQL text, and the line code is used whole, so
            // no separator is involved.
            return new System.Data.SqlClient.SqlCommand($"SELECT FA05_LINEA AS WM99_ITEMCODE FROM FA05_LINEE WHERE FA05_DITTA_CG18 = {_companyCode} ORDER BY FA05_LINEA ASC", connection);
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            var command = new System.Data.SqlClient.SqlCommand($"SELECT FA05_DESCRIZIONE FROM FA05_LINEE WHERE FA05_DITTA_CG18 = {_companyCode} AND FA05_LINEA = @line", connection);

            // A null code is sent as DBNull; FA05_LINEA = NULL matches no row, so the reader comes
            // back empty.
            command.Parameters.AddWithValue("@line", (object)code ?? DBNull.Value);

            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // Node and project records share the TagDetailCO endpoint with lines, and typeCode is
            // what tells them apart.
            return new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.TagDetailCOImportDTO(
                companyCg18: _companyCode,
                typeCode: "LINEA",
                code: code,
                description: dataReader.NullableGetString("FA05_DESCRIZIONE"),
                operationType: SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType.Write
                );
        }

        public string GetMarkAsSentCommandText()
        {
            // Marks every queued row of this session, company and entity type as sent by setting
            // state 2.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/TagDetailCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
