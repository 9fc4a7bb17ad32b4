/*
 * Builds and sends two bus requests, SendMessage and VerifyStatus, from data held in the product's
 * SQL Server database. Each public method opens a connection from ConnString, builds a head with
 * the matching head builder, and fills the body through the private queries. It then closes the
 * connection in a finally block, and only after that passes head, body and the product password to
 * TsBusMessageSender. The open connection lives in a field that all queries share and that each
 * public call disposes.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace SolraDex.Alyante.TSIDclient
{
   public class SendMessages
   {
      
      /// <summary>
      /// Must be set before SendMessage or Verify; an empty string makes OpenConnection return -1,
      /// so the public method returns null.
      /// </summary>
      public string ConnString;
      private SqlConnection  _conn;
      /// <summary>
      /// Passed with every request to TsBusMessageSender.Send; the parameterless constructor uses a
      /// built-in value.
      /// </summary>
      private string productPwd;

      public SendMessages()
      {
         productPwd = "<PRODUCT_PASSWORD>";
      }

      public SendMessages(string pProductPWD)
      {
         productPwd = pProductPWD;
      }

      /// <summary>
      /// Returns 0 when _conn is open and -1 otherwise, swallowing any exception; an existing _conn
      /// is reused as is, without being reopened.
      /// </summary>
      private int OpenConnection()
      {
         try
         {
            if (_conn == null)
            {
               if (ConnString == "") return -1;
               _conn = new SqlConnection(ConnString);
               _conn.Open();
            }
            if (_conn == null) return -1;
            if (_conn.State != ConnectionState.Open) return -1;
            return 0;
         }
         catch (Exception)
         {
            return -1;
         }
      }

      /// <summary>
      /// Disposing closes the connection, and clearing the field lets the next OpenConnection
      /// create a new one.
      /// </summary>
      private void CloseConnection()
      {
         if (_conn != null)
         {
            _conn.Dispose();
            _conn = null;
         }
      }

      #region " Public Method "

      public SendMessageOutcome SendMessage(string username, string usercode, string AppCaller, SendMessageType.enm_MsgType_int pType,
                                                                SendMessageBody.enm_MsgPriority_int pPriority, string Description, string Subject,
                                                                string Message, string RecipientList)
      {
         Singleton<Log4netAdapter>.Instance.Info("Invio messaggio al TS Bus per invio messaggi commerciali e di altra natura");
         // A connection failure yields null rather than an exception, so callers must check the
         // result for null.
         if (OpenConnection() != 0) return null;

         SendMessageMsgHeadBuilder headBuilder = new SendMessageMsgHeadBuilder();
         headBuilder.SetMessage(username, AppCaller);
         MessageHead head = headBuilder.Head;

         SendMessageBody body;
         try
         {
            // Building the body needs the open connection; the finally block closes it whether or
            // not building throws, before the bus call starts.
            body = SendMessageGetBody(usercode, pType, pPriority, Description, Subject, Message, RecipientList);
         }
         finally
         {
            CloseConnection();
         }
         
         // The type arguments pair the request body type with the outcome type that Send returns.
         SendMessageOutcome oc = TsBusMessageSender<SendMessageBody, SendMessageOutcome>.Send(head, body, productPwd); 
         Singleton<Log4netAdapter>.Instance.Debug("Outcome received from TS Bus.");

         return oc;
      }

      /// <summary>
      /// Fills type, priority, company VAT codes, optional registry codes and the caller's texts.
      /// Returns null only when the company query fails; a failing or empty registry query just
      /// leaves the TsRegistry fields unset.
      /// </summary>
      private SendMessageBody SendMessageGetBody(string usercode, SendMessageType.enm_MsgType_int pType,
                                                                SendMessageBody.enm_MsgPriority_int pPriority, string Description,
                                                                string Subject, string Message, string RecipientList)
      {
         SendMessageBody _body = new SendMessageBody();
         _body.Type.Id = pType;
         _body.Priority = pPriority;

         string VatCode, ResellerVatCode;
         if (GetCompanyData(out VatCode, out ResellerVatCode) != 0) { return null; }

         _body.Company.VatCode = VatCode;
         _body.Company.ResellerVatCode = ResellerVatCode;

         string CompanyCode, InstallCode, EnvironCode;
         if (GetTSIDData(out CompanyCode, out InstallCode, out EnvironCode) == 0)
         {
            // Registry codes are copied only when the company code is non-empty; an empty settings
            // table leaves all three blank, so nothing is copied.
            if (CompanyCode != "")
            {
               _body.TsRegistry.CompanyCode = CompanyCode;
               _body.TsRegistry.InstallationCode = InstallCode;
               _body.TsRegistry.EnvironmentCode = EnvironCode;
            }
         }

         _body.Description = Description;
         _body.Subject = Subject;
         _body.Message = Message;
         _body.RecipientList = RecipientList;
         _body.UserCode = usercode;

         return _body;
      }

      /// <summary>
      /// Follows the same flow as SendMessage, with the VerifyStatus head builder and body; returns
      /// null if the connection cannot be opened.
      /// </summary>
      public VerifyStatusOutcome Verify(string username, string usercode, string sessiontoken, string AppCaller)
      {
         Singleton<Log4netAdapter>.Instance.Info("Invio messaggio al TS Bus per verificare censimento/rappresentante legale/contratto");
         if (OpenConnection() != 0) return null;
         
         VerifyStatusMsgHeadBuilder headBuilder = new VerifyStatusMsgHeadBuilder();
         headBuilder.SetMessage(username, AppCaller);
         MessageHead head = headBuilder.Head;

         VerifyStatusBody body;
         try
         {
            body = VerifyStatusGetBody(usercode, sessiontoken);
         }
         finally
         {
            CloseConnection();
         }
         VerifyStatusOutcome oc = TsBusMessageSender<VerifyStatusBody, VerifyStatusOutcome>.Send(head, body, productPwd); 
         Singleton<Log4netAdapter>.Instance.Debug("Outcome received  from TS Bus.");

         return oc;
      }


      #endregion

      #region " Private Method "

      /// <summary>
      /// Needs the open connection, because it reads the database UUID, license, company and
      /// registry data. Returns null when the license or company query fails, while a failed UUID
      /// lookup only leaves Identifier empty.
      /// </summary>
      private VerifyStatusBody VerifyStatusGetBody(string usercode, string sessiontoken)
      {
         VerifyStatusBody _body = new VerifyStatusBody();

         _body.Application.Alias = "Jalvotro Enterprise/Alyante";
         _body.Application.Environment.Type = VerifyStatusApplicationEnviron.enm_installType.OnPremises;
         _body.Application.Environment.Identifier = GetServerDatabaseUUID();

         string LicCode, LicActivation;
         if (GetLicenseData(out LicCode, out LicActivation) != 0) { return null; }
         _body.Application.License.Code = LicCode;
         _body.Application.License.ActivationKey = LicActivation;

         // The CUser element is created only for a non-empty user code; otherwise CUser stays null
         // and XmlSerializer omits it.
         if (!string.IsNullOrEmpty(usercode))
         {
            _body.CUser = new VerifyStatusCUser();
            _body.CUser.Code = usercode;
            _body.CUser.SessionToken = sessiontoken;
         }

         string VatCode, ResellerVatCode;
         if (GetCompanyData(out VatCode, out ResellerVatCode) != 0) { return null; }

         _body.Company.VatCode = VatCode;
         _body.Company.ResellerVatCode = ResellerVatCode;

         string CompanyCode, InstallCode, EnvironCode;
         if (GetTSIDData(out CompanyCode, out InstallCode, out EnvironCode) == 0)
         {
            if (CompanyCode != "")
            {
               _body.TsRegistry.CompanyCode = CompanyCode;
               _body.TsRegistry.InstallationCode = InstallCode;
               _body.TsRegistry.EnvironmentCode = EnvironCode;
            }
         }

         _body.Contract.Name = "Alyante";

         return _body;
      }

      /// <summary>
      /// Reads one row of FW5X_GDPRSETTINGS (TOP 1 with no ORDER BY) into the three trimmed codes.
      /// Returns 0 even when the table is empty, with every output empty. When the query or a
      /// column lookup throws, it logs an error and returns -1 with empty outputs.
      /// </summary>
      private int GetTSIDData(out string pCompanyCode, out string pInstallCode, out string EnvironCode)
      {
         try
         {
            pCompanyCode = "";
            pInstallCode = "";
            EnvironCode = "";
            using (SqlCommand cmd = new SqlCommand(" SELECT TOP 1 * FROM FW5X_GDPRSETTINGS ", this._conn))
            {
               using (SqlDataReader reader = cmd.ExecuteReader())
               {
                  if (reader != null)
                  {
                     if (reader.Read())
                     {
                        // DBNull.ToString gives an empty string, so a NULL column becomes empty
                        // instead of throwing.
                        pCompanyCode = (reader["FW5X_TSIDCODICEAZIENDA"]).ToString().Trim();
                        pInstallCode = (reader["FW5X_TSIDCODINSTALLAZIONE"]).ToString().Trim();
                        EnvironCode = (reader["FW5X_TSIDCODICEIMPIANTO"]).ToString().Trim();
                     }
                  }
               }
               return 0;
            }
         }
         catch (Exception ex)
         {
            pCompanyCode = "";
            pInstallCode = "";
            EnvironCode = "";
            Singleton<Log4netAdapter>.Instance.Error("Errore in recupero informazioni TSID da tabella FW5X: ", ex);
            return -1;                  
         }
      }

      /// <summary>
      /// Runs two independent TOP 1 queries: one for the customer code from FW62_CLIENTI and one
      /// for the reseller VAT from FW61_RIVENDITORI. An empty table leaves its output empty and
      /// still returns 0, while any exception resets both outputs and returns -1.
      /// </summary>
      private int GetCompanyData(out string pVatCode, out string pResellerVatCode)
      {
         try
         {
            pVatCode = "";
            pResellerVatCode = "";
            using (SqlCommand cmd = new SqlCommand(" SELECT TOP 1 * FROM FW62_CLIENTI ", this._conn))
            {
               using (SqlDataReader reader = cmd.ExecuteReader())
               {
                  if (reader != null)
                  {
                     if (reader.Read())
                     {
                        pVatCode = (reader["FW62_PIVACODFISC"]).ToString().Trim();
                     }
                  }
               }
            }

            // The first reader is disposed before this command runs; without Multiple Active
            // Result Sets a connection allows only one open reader at a time.
            using (SqlCommand cmd = new SqlCommand(" SELECT TOP 1 * FROM FW61_RIVENDITORI ", this._conn))
            {
               using (SqlDataReader reader = cmd.ExecuteReader())
               {
                  if (reader != null)
                  {
                     if (reader.Read())
                     {
                        pResellerVatCode = (reader["FW61_PIVA"]).ToString().Trim();
                     }
                  }
               }
            }
            return 0;
         }
         catch (Exception ex)
         {
            pVatCode = "";
            pResellerVatCode = "";
            Singleton<Log4netAdapter>.Instance.Error("Errore in recupero dati cliente e rivenditore: ", ex);
            return -1;

         }
      }

      /// <summary>
      /// Follows the same pattern for FW63_LICENZE, reading the license number and activation key.
      /// Returns 0 on success or an empty table, and -1 after logging an error.
      /// </summary>
      private int GetLicenseData(out string pLicCode, out string pLicActivation)
      {
         try
         {
            pLicCode = "";
            pLicActivation = "";
            using (SqlCommand cmd = new SqlCommand(" SELECT TOP 1 * FROM FW63_LICENZE ", this._conn))
            {
               using (SqlDataReader reader = cmd.ExecuteReader())
               {
                  if (reader != null)
                  {
                     if (reader.Read())
                     {
                        pLicCode = (reader["FW63_NUMLICENZA"]).ToString().Trim();
                        pLicActivation = (reader["FW63_KEYATTIVAZIONE"]).ToString().Trim();
                     }
                  }
               }
            }
            return 0;
         }
         catch (Exception ex)
         {
            pLicCode = "";
            pLicActivation = "";
            Singleton<Log4netAdapter>.Instance.Error("Errore in recupero licenza: ", ex);
            return -1;
         }
      }

      private string GetServerDatabaseUUID()
      {
          SqlCommand cmd = new SqlCommand();
          cmd.Connection = _conn;
          cmd.CommandType = System.Data.CommandType.StoredProcedure;
          cmd.CommandText = "SPFW_GETSERVERDATABASEUUID";

          SqlParameter param = new SqlParameter();
          param.ParameterName = "@text";
          param.Direction = ParameterDirection.Output;
          param.DbType = DbType.String;
          // A VarChar output parameter needs an explicit size; it caps the returned text at 32
          // characters.
          param.Size = 32;
          // DbType and SqlDbType overwrite each other, so setting SqlDbType last makes VarChar the
          // effective type.
          param.SqlDbType = SqlDbType.VarChar;
          cmd.Parameters.Add(param);

          try
          {
              cmd.ExecuteNonQuery();
              // A NULL output comes back as DBNull, whose ToString is an empty string.
              return cmd.Parameters["@text"].Value.ToString();
          }
          catch (SqlException e)
          {
              Singleton<Log4netAdapter>.Instance.Error("Errore in GetServerDatabaseUUID: ", e);
              return "";
          }
      }

      #endregion

   }

}
