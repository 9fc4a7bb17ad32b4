/*
 * Supplies units of measure (entity type 1) to the WMS sync. Codes come from pending
 * WM99_DRIVERSYNC rows or from all CG0C_UNITAMISURA symbols of the company. Each code's symbol and
 * description are loaded and mapped to a MeasureWHImportDTO, and the session's driver rows of type
 * 1 are flagged sent by the update text.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using SolraDex.LogisticaNext.Services.LO_WareHouseData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    public class MeasureSynchPlug : IEntitySynchPlug
    {
        private string _connectionString;
        private Guid _syncSessionID;
        private const int _entityType = 1;

        private long _companyCode;

        public MeasureSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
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
            return new SqlCommand($"SELECT CG0C_UMSIGLA AS WM99_ITEMCODE FROM CG0C_UNITAMISURA WHERE CG0C_DITTA_CG18 = {_companyCode} GROUP BY CG0C_UMSIGLA ORDER BY CG0C_UMSIGLA ASC", connection);
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // The company code is written into the text, while the symbol is a parameter. A null
            // code is sent as an empty string rather than as a NULL parameter.
            SqlCommand cmd = new SqlCommand($"SELECT CG0C_UMSIGLA, CG0C_DESCR FROM CG0C_UNITAMISURA WHERE CG0C_DITTA_CG18 = {_companyCode} AND CG0C_UMSIGLA = @code", connection);
            cmd.Parameters.AddWithValue("@code", code ?? string.Empty);
            return cmd;
        }

        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            // Reads columns by ordinal, so it depends on the SELECT order in getDTOCommand
            // (symbol, then description); GetString throws on a NULL column. Trailing blanks are
            // trimmed, the company is passed as 0 rather than _companyCode, and the code argument
            // is not used.
            return new MeasureWHImportDTO(ImportOperationType.Write
                                        , 0
                                        , dataReader.GetString(0).TrimEnd()
                                        , dataReader.GetString(1).TrimEnd(), null, null);
        }

        public string GetMarkAsSentCommandText()
        {
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                    $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/MeasureWH/import?user={wmsWebApiApplicationUser}";
        }

    }
}
