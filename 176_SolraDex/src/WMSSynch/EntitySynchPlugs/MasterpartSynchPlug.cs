/*
 * Supplies the article master (entity type 2) to the WMS sync. Codes to send come either from
 * WM99_DRIVERSYNC rows still in state 1 for the session or from all MG66_ANAGRART codes of the
 * company, and both queries return them in a column named WM99_ITEMCODE. For each code,
 * getDTOCommand loads one row that joins descriptions, lot parameters, fashion data and company
 * defaults, and GetDTO maps that reader row into a MasterpartCOImportDTO. The session ID and
 * company code given at construction are embedded in the queries and in the mark-as-sent update.
 */
using System;
using System.Data.SqlClient;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;
using SolraDex.LogisticaNext.Services.LO_WareHouseData.DTO.Import;
using WMSSynch.ExtensionMethods;

namespace WMSSynch.EntitySynchPlugs
{
    internal class MasterpartSynchPlug : IEntitySynchPlug
    {
        private string _connectionString;
        private Guid _syncSessionID;
        /// <summary>
        /// Value of WM99_INDTIPO that marks article rows in WM99_DRIVERSYNC; the diff query and the
        /// mark-as-sent update both filter on it, so this plug reads and flags only its own rows.
        /// </summary>
        private const int _entityType = 2;

        private long _companyCode;

        public MasterpartSynchPlug(Guid syncSessionID, long companyCode, string connectionString)
        {
            _syncSessionID = syncSessionID;
            _companyCode = companyCode;
            _connectionString = connectionString;
        }


        /// <summary>
        /// Lists the codes queued for this session and entity type that are still in state 1. GROUP
        /// BY collapses repeated driver rows for the same code, so each code comes back once, in
        /// ascending order.
        /// </summary>
        public SqlCommand GetCodesCommandDiffSynch(SqlConnection connection)
        {
            return new SqlCommand($"SELECT WM99_ITEMCODE FROM WM99_DRIVERSYNC WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND WM99_INDTIPO = {_entityType} AND WM99_INDSTATO = 1 GROUP BY WM99_ITEMCODE ORDER BY WM99_ITEMCODE ASC", connection);
        }

        /// <summary>
        /// A full synch ignores the driver table and takes every article code of the company. The
        /// alias gives this result the same column name as the diff query.
        /// </summary>
        public SqlCommand GetCodesCommandFullSynch(SqlConnection connection)
        {
            return new SqlCommand($"SELECT MG66_CODART AS WM99_ITEMCODE FROM MG66_ANAGRART WHERE MG66_DITTA_CG18 = {_companyCode} GROUP BY MG66_CODART ORDER BY MG66_CODART ASC", connection);
        }

        public SqlCommand getDTOCommand(string code, SqlConnection connection)
        {
            // Each CASE takes the company-wide default from MG50_PARMAGAZ (MG4E_PARAMLOTTI for lot
            // expiry) when the article's own indicator is 99. For example, MG66_INDUM2 = 99 with
            // MG50_INDUM2 = 1 yields 1, while MG66_INDUM2 = 0 stays 0. The left joins keep the
            // article even without a base description (empty option and language), lot parameters
            // or a fashion row. INDFASHION is 1 only when an FA12 row matches.
            string cmdtext =
                @"
                    SELECT
	                    MG66_FAM_MG53
	                    , MG66_SFAM_MG54
	                    , MG66_GRUPPO_MG55
	                    , MG66_SGRUPPO_MG56
	                    , MG66_UM1
	                    , MG66_UM2
						, CASE MG66_INDUM2
							WHEN 99 THEN MG50_INDUM2
							ELSE MG66_INDUM2
						END AS MG66_INDUM2
						, CASE MG66_INDFATCONV
							WHEN 99 THEN MG50_INDFATCONV
							ELSE MG66_INDFATCONV
						END AS MG66_INDFATCONV
	                    , MG66_FATTCONV
	                    , CASE MG66_INDCALCQTA1
							WHEN 99 THEN MG50_INDCALCQTA1
							ELSE MG66_INDCALCQTA1
						END AS MG66_INDCALCQTA1
	                    , CASE MG66_INDCALCQTA2
							WHEN 99 THEN MG50_INDCALCQTA2
							ELSE MG66_INDCALCQTA2
						END AS MG66_INDCALCQTA2
                        , MG66_FLGVARART
	                    , MG66_CODINTERNO
	                    , MG66_FLGCONFMULT
	                    , MG66_FLGCALOPESO
	                    , MG66_FLGARTESAUR
	                    , MG66_FLGARTCLI
	                    , MG66_FLGARTFOR
	                    , MG66_DTDISMISART
	                    , MG87_DESCART
	                    , MG6M_FLGLOTTI
						, CASE MG6M_INDSCADLOTTO
							WHEN 99 THEN MG4E_FLGSCADLOTTO
							ELSE MG6M_INDSCADLOTTO
						END AS MG6M_INDSCADLOTTO
	                    , MG6M_FLGSERNUM
	                    , MG6M_FLGPALLETS
	                    , MG6M_SHELFLIFE
                        , MG6M_INDUMSHELFLIFE
	                    , MG4E_PROGFLGGESGIAC
	                    , CAST(CASE WHEN FA12_DITTA_CG18 IS NULL THEN 0 ELSE 1 END AS INT) AS INDFASHION
                        , MG66_GUID
                    FROM
	                    MG66_ANAGRART WITH (NOLOCK)
	                    LEFT OUTER JOIN
	                    MG87_ARTDESC WITH (NOLOCK)
	                    ON
	                    MG66_DITTA_CG18 = MG87_DITTA_CG18
	                    AND MG66_CODART = MG87_CODART_MG66
	                    AND MG87_OPZIONE_MG5E = ''
	                    AND MG87_LINGUA_MG52 = ''
	                    LEFT OUTER JOIN
	                    MG6M_PARAMARTLOTTI WITH (NOLOCK)
	                    ON
	                    MG66_DITTA_CG18 = MG6M_DITTA_CG18
	                    AND MG66_CODART = MG6M_CODART_MG66
	                    LEFT OUTER JOIN
	                    MG4E_PARAMLOTTI WITH (NOLOCK)
	                    ON
	                    MG66_DITTA_CG18 = MG4E_DITTA_CG18
	                    LEFT OUTER JOIN
	                    FA12_ARTICOLI WITH (NOLOCK)
	                    ON
	                    MG66_DITTA_CG18 = FA12_DITTA_CG18
	                    AND MG66_CODART = FA12_CODART_MG66
	                    AND FA12_OPZIONE_MG5E = ''
						LEFT OUTER JOIN
						MG50_PARMAGAZ
						ON
						MG66_DITTA_CG18 = MG50_DITTA_CG18
                    WHERE
	                    MG66_DITTA_CG18 = @company
	                    AND MG66_CODART = @masterPart
                    ";

            SqlCommand cmd = new SqlCommand(cmdtext, connection);
            cmd.Parameters.AddWithValue("@company", _companyCode);
            cmd.Parameters.AddWithValue("@masterPart", code);
            return cmd;
        }

        /// <summary>
        /// Maps the current reader row to a Write DTO; the reader must already be on a row returned
        /// by getDTOCommand. The article code comes from the argument, not from the row.
        /// </summary>
        public BaseImportDTO GetDTO(string code, SqlDataReader dataReader)
        {
            // Each reader helper matches the column's SQL type; for example, INDFASHION is read as
            // Int32 because the query CASTs it to INT. The company code is narrowed from long to
            // int here, and the advance-expiry days argument is always null.
            var dto =
                new MasterpartCOImportDTO(ImportOperationType.Write
                    , (int)_companyCode
                    , code
                    , dataReader.NullableGetString("MG87_DESCART")
                    , dataReader.NullableGetString("MG66_FAM_MG53")
                    , dataReader.NullableGetString("MG66_SFAM_MG54")
                    , dataReader.NullableGetString("MG66_GRUPPO_MG55")
                    , dataReader.NullableGetString("MG66_SGRUPPO_MG56")
                    , dataReader.NullableGetString("MG66_UM1")
                    , dataReader.NullableGetShortFromDecimal("MG66_INDUM2")
                    , dataReader.NullableGetString("MG66_UM2")
                    , dataReader.NullableGetShortFromDecimal("MG66_INDFATCONV")
                    , dataReader.NullableGetDecimal("MG66_FATTCONV")
                    , dataReader.NullableGetShortFromDecimal("MG66_INDCALCQTA1")
                    , dataReader.NullableGetShortFromDecimal("MG66_INDCALCQTA2")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGVARART")
                    , dataReader.NullableGetShortFromDecimal("MG6M_FLGLOTTI")
                    , dataReader.NullableGetShortFromByte("MG6M_INDSCADLOTTO")
                    , null /* MG6M_ADVEXPDAYS: X WMS */
                    , dataReader.NullableGetShortFromDecimal("MG6M_FLGSERNUM")
                    , dataReader.NullableGetShortFromDecimal("MG6M_FLGPALLETS")
                    , dataReader.NullableGetShortFromDecimal("MG4E_PROGFLGGESGIAC")
                    , dataReader.NullableGetShortFromInt32("INDFASHION")
                    , dataReader.NullableGetInt16("MG6M_SHELFLIFE")
                    , dataReader.NullableGetShortFromByte("MG6M_INDUMSHELFLIFE")
                    , dataReader.NullableGetString("MG66_CODINTERNO")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGCONFMULT")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGCALOPESO")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGARTESAUR")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGARTCLI")
                    , dataReader.NullableGetShortFromDecimal("MG66_FLGARTFOR")
                    , dataReader.NullableGetDateTime("MG66_DTDISMISART")
                    , dataReader.NullableGetGuid("MG66_GUID"));
            return dto;
        }

        /// <summary>
        /// Flags every driver row of this session, company and entity type as sent (state 2), not
        /// only the codes processed, so later diff queries, which select state 1, skip them. Unlike
        /// the diff query, it also filters on WM99_DITTA_CG18.
        /// </summary>
        public string GetMarkAsSentCommandText()
        {
            return $"UPDATE WM99_DRIVERSYNC SET WM99_INDSTATO = 2 WHERE WM99_SYNCSESSIONID = '{_syncSessionID}' AND " +
                    $"WM99_DITTA_CG18 = {_companyCode} AND WM99_INDTIPO = {_entityType}";
        }

        /// <summary>
        /// Builds a relative API path with the environment and user inserted as given; for example,
        /// 'test' and 'sync' give /api/v1/test/LO/MasterpartCO/import?user=sync.
        /// </summary>
        public string GetSendQueryString(string wmsWebApiEnvironment, string wmsWebApiApplicationUser)
        {
            return $"/api/v1/{wmsWebApiEnvironment}/LO/MasterpartCO/import?user={wmsWebApiApplicationUser}";
        }
    }
}
