/*
 * Turns one company's lot master rows into lot import records for the warehouse web API. Codes are
 * article, option and lot joined with pipes. A full pass lists them from the lot table, and a
 * differential pass reads the distinct codes queued for this session and entity type.
 * getDTOCommand splits each code to filter the lookup, and GetDTO splits it again to fill the
 * record's key fields from the code rather than the row. Queued rows are then marked sent.
 */
using System;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class LotSynchPlug : IEntitySynchPlug
    {
        Guid _syncSessionID;
        const int _entityType = 4;
        long _companyCode;
        string _connectionString;

        public LotSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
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
            // No ISNULL wraps these parts, so under SQL Server's default null concatenation a NULL
            // option or lot makes the whole code NULL rather than leaving an empty part. Article
            // A1, option O2 and lot L3 give A1|O2|L3.
            string sCommand = @"
                SELECT
	                CONVERT(NVARCHAR(25), MG4G_CODART_MG66) 
	                + '|' + CONVERT(NVARCHAR(20), MG4G_OPZIONE_MG5E) 
	                + '|' + CONVERT(NVARCHAR(25), MG4G_CODLOTTO)  AS WM99_ITEMCODE
                FROM
	                MG4G_ANAGRLOTTI
                WHERE
	                MG4G_DITTA_CG18 = @company
                ORDER BY
	                MG4G_CODART_MG66
	                , MG4G_OPZIONE_MG5E
	                , MG4G_CODLOTTO
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            // Parts go to @masterpart, @part and @lot, matched against MG4G_CODART_MG66,
            // MG4G_OPZIONE_MG5E and MG4G_CODLOTTO; fewer than three parts throws
            // IndexOutOfRangeException.
            var primaryKeyParts = code.Split('|');
            var masterpart = primaryKeyParts[0];
            var part = primaryKeyParts[1];
            var lot = primaryKeyParts[2];

            // The key columns are compared without conversion, so each part must equal the stored
            // value exactly; the selected columns are the ones GetDTO reads by name.
            string sCommand = @"
                SELECT
	                MG4G_DESCLOTTO
	                , MG4G_DATACRE
	                , MG4G_DATASCAD
	                , MG4G_NOTE
	                , MG4G_GUID
	                , MG4G_DATARETEST
	                , MG4G_DATAPROD
                FROM
	                MG4G_ANAGRLOTTI
                WHERE
	                MG4G_DITTA_CG18 = @company
	                AND MG4G_CODART_MG66 = @masterpart
	                AND MG4G_OPZIONE_MG5E = @part
	                AND MG4G_CODLOTTO = @lot
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@masterpart", masterpart);
            command.Parameters.AddWithValue("@part", part);
            command.Parameters.AddWithValue("@lot", lot);

            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // Key fields come from the code, not the reader, so this split must keep the part
            // order that the full-synch query builds and getDTOCommand uses.
            var primaryKeyParts = code.Split('|');
            var masterpart = primaryKeyParts[0];
            var part = primaryKeyParts[1];
            var lot = primaryKeyParts[2];

            // suppLot is always sent as null.
            var dto = new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.LotCOImportDTO(
                companyCg18: _companyCode, 
                partLo66: masterpart, 
                configLo87: part, 
                lot: lot, suppLot: null, 
                description: dataReader.NullableGetString("MG4G_DESCLOTTO"), 
                credate: dataReader.NullableGetDateTime("MG4G_DATACRE"), 
                expdate: dataReader.NullableGetDateTime("MG4G_DATASCAD"), 
                note: dataReader.NullableGetString("MG4G_NOTE"), 
                guid: dataReader.NullableGetGuid("MG4G_GUID"), 
                retestdate: dataReader.NullableGetDateTime("MG4G_DATARETEST"), 
                madedate: dataReader.NullableGetDateTime("MG4G_DATAPROD"), 
                operationType: SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType.Write
                );

            return dto;
        }

        public string GetMarkAsSentCommandText()
        {
            // A single update marks all queued rows of this session, company and entity type as
            // sent.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/LotCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
