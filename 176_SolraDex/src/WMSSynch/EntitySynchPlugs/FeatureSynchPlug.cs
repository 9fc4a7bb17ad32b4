/*
 * Turns one company's feature elements into import records for the warehouse web API, one record
 * per element. A full pass lists every element number as text, and a differential pass lists the
 * distinct codes queued for this session and entity type. Each code feeds a lookup that returns
 * the element's description, a 0/1 mode flag and its option codes as one comma-joined string,
 * which the mapping splits into a list. Queued rows are then marked sent in a single update.
 */
using System;
using System.Linq;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class FeatureSynchPlug : IEntitySynchPlug
    {
        Guid _syncSessionID;
        const int _entityType = 18;
        long _companyCode;
        string _connectionString;

        public FeatureSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandDiffSynch(System.Data.SqlClient.SqlConnection connection)
        {
            // Only state 1 rows are read, and GROUP BY collapses codes that were queued more than
            // once.
            return new System.Data.SqlClient.SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        public System.Data.SqlClient.SqlCommand GetCodesCommandFullSynch(System.Data.SqlClient.SqlConnection connection)
        {
            string sCommand = @"
                SELECT
	                CONVERT(NVARCHAR(3), MG4I_CODELEMENTO) AS WM99_ITEMCODE
                FROM
	                MG4I_PARAMTRALIM
                WHERE
	                MG4I_DITTA_CG18 = @company
                ORDER BY
	                MG4I_CODELEMENTO
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);

            return command;
        }

        public System.Data.SqlClient.SqlCommand getDTOCommand(string code, System.Data.SqlClient.SqlConnection connection)
        {
            // Mode flags 1 and 2 both map to 0 and any other value maps to 1, typed DECIMAL(1,0)
            // so GetDTO reads it with the decimal-to-short helper. In the derived table, FOR XML
            // PATH('') joins ',A', ',B', ',C' into ',A,B,C', and STUFF removes the first character
            // to give 'A,B,C'. The LEFT JOIN leaves options NULL for an element with no option
            // rows.
            string sCommand = @"
                SELECT
	                MG4I_DESCR
                    , CONVERT(DECIMAL(1,0), (CASE MG4I_INDMODACC WHEN 1 THEN 0 WHEN 2 THEN 0 ELSE 1 END)) AS MG4I_INDMODACC
                    , options
                FROM
	                MG4I_PARAMTRALIM
                LEFT OUTER JOIN 
	                (
						SELECT MG4L_DITTA_CG18, MG4L_CODELEM_MG4I,
						  STUFF((
						   SELECT CONCAT(',', t1.MG4L_CODICE)
						     FROM MG4L_ELEMTRALIM t1
							WHERE t1.MG4L_DITTA_CG18 = t.MG4L_DITTA_CG18
							  AND t1.MG4L_CODELEM_MG4I = t.MG4L_CODELEM_MG4I
							 ORDER BY t1.MG4L_DITTA_CG18, t1.MG4L_CODELEM_MG4I 
							  FOR XML PATH('')), 1, 1, '') AS options
						FROM MG4L_ELEMTRALIM t						
                        GROUP BY
                            MG4L_DITTA_CG18
		                    , MG4L_CODELEM_MG4I
	                ) AS TMP_ELEM ON TMP_ELEM.MG4L_DITTA_CG18 = MG4I_DITTA_CG18
                        AND TMP_ELEM.MG4L_CODELEM_MG4I = MG4I_CODELEMENTO
                WHERE
	                MG4I_DITTA_CG18 = @company
	                AND MG4I_CODELEMENTO = @element
                ";
            var command = new System.Data.SqlClient.SqlCommand(sCommand, connection);

            command.Parameters.AddWithValue("@company", _companyCode);
            command.Parameters.AddWithValue("@element", code);

            return command;
        }

        public SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.BaseImportDTO GetDTO(string code, System.Data.SqlClient.SqlDataReader dataReader)
        {
            // The raw number 10 is cast to ImportOperationType, so the operation sent depends on
            // which enum member has that value.
            var operationType = 10;
            var company = _companyCode;
            var description = dataReader.NullableGetString("MG4I_DESCR");
            // A NULL options column gives a null list, not an empty one; 'A,B,C' becomes three
            // entries.
            var options = dataReader.NullableGetString("options")?.Split(',').ToList();

            return new SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.FeatureCOImportDTO(
                operationType: (SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import.ImportOperationType)operationType,
                companyCg18: company,
                description: description,
                options: options,
                indType: dataReader.NullableGetShortFromDecimal("MG4I_INDMODACC"),
                indEntity: (short)1
                );
        }

        public string GetMarkAsSentCommandText()
        {
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/FeatureWH/import?user={wmsWebApiApplicationUser}";
        }
    }
}
