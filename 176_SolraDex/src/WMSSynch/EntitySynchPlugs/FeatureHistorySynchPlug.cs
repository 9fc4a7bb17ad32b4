/*
 * Turns one company's lot feature-value rows into import records for the warehouse web API, one
 * record per row key. A full pass lists every row as a six-part pipe-joined code. A differential
 * pass lists the distinct codes queued in the driver table for this session and entity type. Each
 * code is split back into a parameterized lookup, and the row it returns is mapped to a write
 * record. Queued rows are then marked sent in a single update.
 */
using System;
using Newtonsoft.Json;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class FeatureHistorySynchPlug: IEntitySynchPlug
    {
        /// <summary>
        /// Session, company and entity type together pick the driver rows this instance reads and
        /// later marks; all three are fixed at construction.
        /// </summary>
        Guid _syncSessionID;
        const int _entityType = 19;
        long _companyCode;
        string _connectionString;

        public FeatureHistorySynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandDiffSynch(System.Data.SqlClient.SqlConnection connection)
        {
            // Reads only rows in state 1 for this session and entity type, and GROUP BY returns
            // each queued code once even if it was queued several times.
            return new System.Data.SqlClient.SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandFullSynch(System.Data.SqlClient.SqlConnection connection)
        {
            // ISNULL turns null key columns after the first into empty strings, so the separators
            // stay in place: article A1, no option, lot L1, element 3, feature code F and no
            // progressive value yield A1||L1|3|F|.
            string sCommand = @"
                SELECT
                    CONVERT(NVARCHAR(25), MG4P_CODART_MG66) 
	        + '|' + ISNULL(CONVERT(NVARCHAR(20), MG4P_OPZIONE_MG5E), '')
	        + '|' + ISNULL(CONVERT(NVARCHAR(25), MG4P_CODLOTTO_MG4G), '') 
	        + '|' + ISNULL(CONVERT(NVARCHAR(3), MG4P_CODELEM_MG4I), '') 
	        + '|' + ISNULL(CONVERT(NVARCHAR(20), MG4P_CODICE_MG4L), '') 
	        + '|' + ISNULL(CONVERT(NVARCHAR(18), MG4P_VALPROGR), '')  AS WM99_ITEMCODE
                FROM
	                MG4P_LOTTRALIM
                WHERE
	                MG4P_DITTA_CG18 = @company
                ORDER BY
	                MG4P_CODELEM_MG4I
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            // All six key parts are used, so each code matches the row it was built from.
            var primaryKeyParts = code.Split('|');
            // A code with fewer than six parts throws IndexOutOfRangeException on these lines, and
            // a part value that contains a pipe shifts every later part.
            var part = primaryKeyParts[0];
            var partConfig = primaryKeyParts[1];
            var lot = primaryKeyParts[2];
            // int.Parse throws FormatException when this part is empty, which the full query
            // produces for a null element column.
            var codeelement = int.Parse(primaryKeyParts[3]);
            var featureCode = primaryKeyParts[4];
            var progrValue = primaryKeyParts[5];

            // The ISNULL and CONVERT wrappers in the WHERE clause mirror the ones that built the
            // code, so an empty part matches a null column. VALORE takes the progressive value
            // when the element's mode flag is 2 and the feature code otherwise.
            string sCommand = @"
                SELECT 
	                MG4I_DESCR
	                , MG4P_CODLOTTO_MG4G
	                , MG4P_CODART_MG66
	                , MG4P_OPZIONE_MG5E
                    , CASE MG4I_INDMODACC WHEN 2 THEN ISNULL(CONVERT(NVARCHAR(20), MG4P_VALPROGR), '') ELSE MG4P_CODICE_MG4L END AS VALORE
                FROM 
	                MG4P_LOTTRALIM
                INNER JOIN 
	                MG4I_PARAMTRALIM ON 
	                MG4I_DITTA_CG18 = MG4P_DITTA_CG18
	                AND MG4I_CODELEMENTO = MG4P_CODELEM_MG4I
                WHERE
	                MG4P_DITTA_CG18 = @company
	                AND MG4P_CODART_MG66 = @part
	                AND ISNULL(CONVERT(NVARCHAR(20), MG4P_OPZIONE_MG5E), '') = @partConfig
	                AND MG4P_CODLOTTO_MG4G = @lot
	                AND MG4P_CODELEM_MG4I = @codeelement
	                AND ISNULL(CONVERT(NVARCHAR(20), MG4P_CODICE_MG4L), '') = @featureCode
	                AND ISNULL(CONVERT(NVARCHAR(18), MG4P_VALPROGR), '') = @progrValue
                ORDER BY
	                MG4P_CODLOTTO_MG4G
	                , MG4P_CODART_MG66
	                , MG4P_OPZIONE_MG5E
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@part", part);
            command.Parameters.AddWithValue("@partConfig", partConfig);
            command.Parameters.AddWithValue("@lot", lot);
            command.Parameters.AddWithValue("@codeelement", codeelement);
            command.Parameters.AddWithValue("@featureCode", featureCode);
            command.Parameters.AddWithValue("@progrValue", progrValue);
            
            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // The code argument is not read here; every field comes from the current reader row,
            // so the reader must already be positioned on a row.
            return new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.FeatureHistoryCOImportDTO(
                operationType: SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType.Write,
                companyCg18: _companyCode,
                feature: dataReader.NullableGetString("MG4I_DESCR"),
                lot: dataReader.NullableGetString("MG4P_CODLOTTO_MG4G"),
                part: dataReader.NullableGetString("MG4P_CODART_MG66"),
                partConfig: dataReader.NullableGetString("MG4P_OPZIONE_MG5E"),
                value: dataReader.NullableGetString("VALORE"),
                indEntity: (short)1
                );
        }

        public string GetMarkAsSentCommandText()
        {
            // Sets state 2 on every driver row of this session, company and entity type at once,
            // including rows not sent in this pass; the caller runs the returned text.
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
               $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            // Environment and user are inserted into the path as given, without URL encoding.
            return $"/api/v1/{wmsWebApiEnvironment}/LO/FeatureHistoryCH/import?user={wmsWebApiApplicationUser}";
        }
    }
}
