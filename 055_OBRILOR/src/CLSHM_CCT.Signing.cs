/*
 * Loads a company's signer credentials, signs a file through the sign service and writes the
 * results back to HM38_GAMMADOCMAN rows keyed by GUID. Each database step opens the shared
 * Gcon_Connect with OpenConnection, runs one command and closes it with CloseConnection. Outcomes
 * go to ErroreCCT as a message with a numeric status and to the NLog logger. The shared
 * metadataCct dictionary is passed to the signing call and may gain a TipoDocumento entry along
 * the way.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Runtime.InteropServices;
using System.Text;
using SolraDex.AlyCE.Common.Utilities;
using System.Linq;
using SolraDex.Alyante.Security;
using Utility = SolraDex.AlyCE.Common.Utilities.Utility;
using SolraDex.AlyCE.FW_LorbeZo;
using NLog;


namespace OBRILOR
{
    public partial class CLSHM_CCT : ICLSHM_CCT
    {
        /// <summary>
        /// Returns true and fills signerInfo from the first matching row; returns false when no row
        /// matches or any step throws, in which case the exception message goes to ErroreCCT with
        /// status 2.
        /// </summary>
        public bool GetSignerInfo(string companyCode, ref SignerInfo signerInfo)
        {
            try
            {
                // The join chain is web account, then company, then general record; the VAT value
                // falls back to CG16_PARTIVA_EST when CG16_PARTIVA is NULL.
                string sSQL = "select RTRIM(CGW2_CODFISCFIRM), CGW2_PINFIRM, RTRIM(ISNULL(CG16_PARTIVA, CG16_PARTIVA_EST)) PIVA " +
                              "from CGW2_WEBACCOUNT " +
                              " inner join CG18_ANADITTABASE on CG18_DITTA = CGW2_DITTA_CG18 " +
                              " inner join CG16_ANAGGEN on CG16_CODICE = CG18_CODICE_CG16 " +
                              "where CGW2_CODICE_CGW0 = 20 and CG18_DITTA = @companyCode";
                OpenConnection();
                using (SqlCommand command = new SqlCommand(sSQL, Gcon_Connect))
                {
                    // A null companyCode becomes DBNull, and comparing to NULL in SQL matches no
                    // row, so the method returns false.
                    command.Parameters.AddWithValue("@companyCode", (object)companyCode ?? DBNull.Value);
                    using (var reader = command.ExecuteReader())
                    {
                        if (!reader.Read()) return false;
                        
                        // Each NULL column becomes an empty string rather than null.
                        signerInfo.FiscalCode = reader.IsDBNull(0) ? "" : reader.GetString(0);
                        _logger.Debug("GetSignerInfo - FiscalCode: " + signerInfo.FiscalCode);
                        // The stored PIN is trimmed and then passed through
                        // PasswordStorage.XORDecrypt.
                        signerInfo.Pin = reader.IsDBNull(1) ? "" : new PasswordStorage().XORDecrypt(reader.GetString(1).Trim());
                        // Only whether the PIN is non-empty is logged, as True or False.
                        _logger.Debug("GetSignerInfo - Pin: " + (signerInfo.Pin != "").ToString());
                        signerInfo.TransmitterId = reader.IsDBNull(2) ? "" : reader.GetString(2);
                        _logger.Debug("GetSignerInfo - TransmitterId: " + signerInfo.TransmitterId);
                    }
                }
                CloseConnection();
                return true;
            }
            catch (Exception ex)
            {
                ErroreCCT(ex.Message, 2);
                _logger.Error("GetSignerInfo - Error: " + ex.Message);
                return false;
            }
        }

        private void AggiornaCCTId(string id, string oGuid)
        {
            // HM38_DATAPUB is set by the database function TMS_GETDATE, not from the client clock.
            string sSQL = "UPDATE HM38_GAMMADOCMAN SET HM38_IDCCT = @id, HM38_DATAPUB = [dbo].[TMS_GETDATE]() " +
                          "WHERE HM38_GUID = @guid";
            OpenConnection();
            using (SqlCommand command = new SqlCommand(sSQL, Gcon_Connect))
            {
                // A null id is written as an empty string, not NULL.
                command.Parameters.AddWithValue("@id", (object)id ?? "");
                command.Parameters.AddWithValue("@guid", (object)oGuid ?? "");
                command.ExecuteNonQuery();
            }
            CloseConnection();
        }

        private void AggiornaDatiPubblicazione(string id, string oGuid, DateTime? parDataIni, DateTime? parDataFin, string parAnnoFisc, string parTitle)
        {
            // When all four optional values are null, nothing is written and no connection is
            // opened.
            if (parAnnoFisc != null || parDataFin != null || parDataIni != null || parTitle != null)
            {
                // Every fragment starts with ", " and Substring(2) drops it from the first one;
                // with only the year and title set, ", HM38_ANNOFISC = @annoFisc, HM38_STAMPADESC
                // = '...'" becomes "HM38_ANNOFISC = @annoFisc, HM38_STAMPADESC = '...'". Dates are
                // inlined as yyyyMMdd text, and single quotes in the title are doubled.
                string sSQL = "UPDATE HM38_GAMMADOCMAN SET " +
                              ((parAnnoFisc != null ? ", HM38_ANNOFISC = @annoFisc" : "") +
                               (parDataIni != null ? ", HM38_DATAINI = '" + parDataIni.Value.ToString("yyyyMMdd") + "'" : "") +
                               (parDataFin != null ? ", HM38_DATAFIN = '" + parDataFin.Value.ToString("yyyyMMdd") + "'" : "") +
                               (parTitle != null ? ", HM38_STAMPADESC = '" + parTitle.Replace("'","''") + "'" : "")).Substring(2);
                sSQL += " WHERE HM38_GUID = @guid";
                OpenConnection();
                using (SqlCommand command = new SqlCommand(sSQL, Gcon_Connect))
                {
                    if (parAnnoFisc != null)
                    {
                        // Only the year is bound as a parameter, so it is added only when its
                        // fragment is in the SQL.
                        command.Parameters.AddWithValue("@annoFisc", parAnnoFisc);
                    }
                    command.Parameters.AddWithValue("@guid", (object)oGuid ?? "");
                    command.ExecuteNonQuery();
                }
                CloseConnection();
            }
        }

        /// <summary>
        /// Errors never leave this method; they are logged with the stack trace and passed to
        /// ErroreCCT with status 2.
        /// </summary>
        private void DigitalSignAndSendToCCT(dynamic oConfigurazione, string fPath, string signerFiscalCode, string pin, string mainSignerId, string transmitterId)
        {
            try
            {
                _logger.Info("DigitalSignAndSendToCCT - signerFiscalCode: " + signerFiscalCode);
                _logger.Info("DigitalSignAndSendToCCT - mainSignerId: " + mainSignerId);
                _logger.Info("DigitalSignAndSendToCCT - transmitterId: " + transmitterId);

                ISignServiceFactory signServiceFactory = new SignServiceFactory();
                // Int32.Parse throws on a non-numeric CompanyCode, which lands in the catch below.
                var conf = new AlbenixServiceConf(ConnectionStringNET, Int32.Parse(this.CompanyCode));
                ISignService signService = signServiceFactory.CreateSignService(conf);
                signService.Login();

                // For a Classe such as "PdIABCDDC", Substring(3, 4) takes "ABCD". A matching
                // Classe shorter than seven characters makes Substring throw, and the catch
                // handles it.
                if (((string)oConfigurazione.Classe).StartsWith("PdI") && ((string)oConfigurazione.Classe).EndsWith("DC"))
                {
                    string tipoDoc = ((string)oConfigurazione.Classe).Substring(3, 4);
                    // metadataCct persists across calls, so an existing TipoDocumento entry is
                    // kept and not replaced.
                    if (!metadataCct.ContainsKey("TipoDocumento"))
                    {
                        metadataCct.Add("TipoDocumento", tipoDoc);
                    }
                }

                var signer = new Signer() { fiscalCode = signerFiscalCode, pin = pin };
                string id = signService.SignCades(fPath, metadataCct, new Owner()
                {
                    kind = "company",
                    companyName = (string) oConfigurazione.Ditta.RagSoc,
                    fiscalCode = (string) oConfigurazione.Ditta.CodiceFiscale,
                    vat = ((string) oConfigurazione.Ditta.PartitaIva).Trim()
                }, signer, transmitterId, true);

                _logger.Info("DigitalSignAndSendToCCT - hubId: " + id);
                // Concatenating with "" turns the dynamic GUID into a string, and a null GUID
                // becomes "".
                string guid = "" + oConfigurazione.GUID;
                string sSQL = "UPDATE HM38_GAMMADOCMAN SET HM38_HUBID = @id, HM38_DATAPUB = [dbo].[TMS_GETDATE]() " +
                              "WHERE HM38_GUID = @guid";
                OpenConnection();
                using (SqlCommand command = new SqlCommand(sSQL, Gcon_Connect))
                {
                    command.Parameters.AddWithValue("@id", (object)id ?? "");
                    command.Parameters.AddWithValue("@guid", (object)guid ?? "");
                    command.ExecuteNonQuery();
                }
                CloseConnection();
                
                ErroreCCT("Firmato. In attesa di conservazione.", 0);
            }
            catch (Exception ex)
            {
                _logger.Error("Errore in DigitalSignAndSendToCCT: " + ex.Message + " - " + ex.StackTrace);
                // Messages longer than 255 characters are cut to their first 200; a message of
                // exactly 255 is passed whole.
                if(ex.Message != null && ex.Message.Length > 255)
                {
                    ErroreCCT("Errore in DigitalSignAndSendToCCT: " + ex.Message.Substring(0, Math.Min(200, ex.Message.Length) ), 2);
                }
                else
                {
                    ErroreCCT("Errore in DigitalSignAndSendToCCT: " + ex.Message, 2);
                }
            }
        }
    }
}
