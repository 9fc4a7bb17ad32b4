/*
 * Moves pending messages from the database to the portal web service. The constructor converts the
 * connection string and prepares one TpDbHelper for SQL Server. ExtractNotProcessedMessages folds
 * rows into MessageDTOs, NotifyToPortal sends them through the generated proxy, and
 * SetMessageState_Processed writes the outcome into the send flag. All database calls share one
 * command object, so they must run one after another.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;

using SolraDex.Interceptor.BaseLibrary;


namespace TeamPortalWSClient
{
    /// <summary>
    /// Outcome of one NotifyToPortal call; Errors stays null on success and holds one entry on
    /// failure.
    /// </summary>
    public class ReplyDescriptor
    {
        public bool IsOk { get; set; }
        public ErrorDescriptor[] Errors { get; set; }
        public virtual object Reply { get; set; }
    }
    public class ErrorDescriptor
    {
        public string Code { get; set; }
        public string Description { get; set; }
        public Exception Exception { get; set; }
    }

    public class WsTpOperations : ITpOperations
    {
        /// <summary>
        /// One row per message and recipient. Only messages with send flag 0 and type 0 that are
        /// their own master are read. Inner joins drop messages without recipients, while the left
        /// join keeps messages that have no sender. Ordering by ID keeps the rows of one message
        /// adjacent, which the grouping below relies on.
        /// </summary>
        private const string Sqlread = @"SELECT FW8B_MESSAGGI.FW8B_ID
	,DEST.FW07_USERNAME AS DESTINATARIO
	, ISNULL(MITT.FW07_USERNAME , '(SYSTEM) MONITOR') AS MITTENTE
	,FW8B_MESSAGGI.FW8B_OGGETTO as OGGETTO
	,FW8B_MESSAGGI.FW8B_MESSAGGIO as CORPO
	FROM 
FW8B_MESSAGGI 
LEFT JOIN FW07_APPUSER MITT ON MITT.FW07_ID=FW8B_MESSAGGI.FW8B_ID_FW07
INNER JOIN FW8C_MSGDEST ON FW8C_MSGDEST.FW8C_IDMESS_FW8B = FW8B_MESSAGGI.FW8B_ID
INNER JOIN FW07_APPUSER DEST ON FW8C_MSGDEST.FW8C_ID_FW07 = DEST.FW07_ID
WHERE FW8B_FLGTPSENDED = 0
AND FW8B_INDTIPO = 0
AND FW8B_IDMASTER_FW8B = FW8B_ID 
ORDER BY FW8B_ID ASC ;";

        private string _wsTeamPortalEndPoint;
        public IJalvotroLog log { get; set; }
        private TpDbHelper _db = new TpDbHelper();

        public WsTpOperations(string wsEndPoint, string connectionString)
        {
            string tConnString=ConnStringHelper.buildFromOleDb(connectionString);
            // fisso uso del protocoll provider SQLSERVER
            _wsTeamPortalEndPoint = wsEndPoint;
            // The provider is always SQL Server, whatever provider the source string named.
            _db.CreateDbObjects(tConnString, TpDbHelper.Providers.SqlServer);
        }
        /// <summary>
        /// Ottiene l'elenco dei messaggi del solradex da inoltrare al portal (ws team service)
        /// i messaggi non processati indicano il valore 0 nel campo FW8B_FLGTPSENDED
        /// </summary>
        /// <returns></returns>
        public List<MessageDTO> ExtractNotProcessedMessages()
        {

            DataSet ds = _db.GetDataSet(Sqlread, CommandType.Text);
            // tmp var
            List<MessageDTO> msgList = new List<MessageDTO>();

            if (ds.Tables.Count > 0)
            {
                DataTable dt = ds.Tables[0];
                MessageDTO mem = null;
                if (log != null) log.writeLog(string.Format("ExtractNotProcessedMessages Ci sono da processare {0} messaggi.", dt.Rows.Count));

                foreach (DataRow dr in dt.Rows)
                {
                    // A null ID becomes 0; null text columns become empty strings.
                    int tId = (DBNull.Value.Equals(dr[0])) ? 0 : Convert.ToInt32(dr[0]);
                    string tDest = (DBNull.Value.Equals(dr[1])) ? string.Empty : dr[1].ToString();
                    string tMittente = (DBNull.Value.Equals(dr[2])) ? string.Empty : dr[2].ToString();
                    string tOggetto = (DBNull.Value.Equals(dr[3])) ? string.Empty : dr[3].ToString();
                    string tMessaggio = (DBNull.Value.Equals(dr[4])) ? string.Empty : dr[4].ToString();

                    // Rows are merged while the ID repeats: (5,a),(5,b),(7,c) yields message 5 to
                    // [a,b] and message 7 to [c]. An ID coming back after a different one would
                    // start a second DTO, which the ORDER BY prevents.
                    if (mem == null)
                    {
                        mem = new MessageDTO { ID = tId, Oggetto = tOggetto, Corpo = tMessaggio };
                        mem.Destinatari.Add(tDest);
                        msgList.Add(mem);
                    }
                    else if (mem.ID != tId)
                    {
                        mem = new MessageDTO { ID = tId, Oggetto = tOggetto, Corpo = tMessaggio };
                        mem.Destinatari.Add(tDest);
                        msgList.Add(mem);
                    }
                    else
                        mem.Destinatari.Add(tDest);
                }
            }
            return msgList;
        }

        public bool SetMessageState_Processed(int idMessage, int messageState)
        {
            if (log != null) log.writeLog(string.Format("Setting Message {0} to state {1}", idMessage, messageState));

            // Any nonzero state, such as 1 or -1 from the caller, takes the message out of the
            // next extraction, because the query reads only flag 0. TpDbHelper runs this inside
            // its own transaction.
            int returnedRows = _db.ExecuteNonQuery(@"UPDATE FW8B_MESSAGGI SET FW8B_FLGTPSENDED=" + messageState + " WHERE FW8B_ID=" + idMessage, CommandType.Text);
            // True only when exactly one row changed; an unknown ID gives false, not an exception.
            bool isOk = (returnedRows == 1);
            return isOk;
        }

        /// <summary>
        /// Invoca il metodo web service del portal e imposta la risposta nel ReplyDescriptor
        /// </summary>
        /// <param name="m">il messaggio con l'elenco dei destinatari</param>
        /// <returns></returns>
        public ReplyDescriptor NotifyToPortal(MessageDTO m)
        {
            ReplyDescriptor descr = new ReplyDescriptor();
            // crea il proxy
            TPWsProxy.TeamServiceService cc = new TPWsProxy.TeamServiceService();

            // se non viene impostato l'url viene utilizzato quello risultante dal wsdl il parametro che ritorna il wdsl incorpora
            // /ws come url ma il portale lo ha cambiato
            cc.Url = _wsTeamPortalEndPoint;
            try
            {
                // notifica is called once per recipient. The first exception stops the rest and
                // fails the whole message, even if earlier recipients were already sent.
                foreach (string ldest in m.Destinatari)
                {
                    if (log != null) log.writeLog(string.Format("MSG:  id={0} destinatario={1} oggetto={2}", m.ID, ldest, m.Oggetto));
                    string esito = cc.notifica(ldest, m.Oggetto, m.Corpo);
                    // Overwritten on each pass, so Reply keeps only the last recipient's answer.
                    descr.Reply = esito;
                    if (log != null) log.writeLog(string.Format("MSG:  id={0} REPLY={1}", m.ID, esito));
                }

                // With an empty recipient list nothing is sent, and the result is still IsOk with
                // Reply null.
                descr.IsOk = true;

            }
            catch (Exception ex)
            {
                if (log != null)
                    log.writeErrorLog(string.Format("NotifyToPortal error. {0} -{1}", ex.Message, ex.StackTrace));
                descr.IsOk = false;
                ErrorDescriptor ed = new ErrorDescriptor { Code = "0x0001", Description = "Errore chiamata ws team service", Exception = ex };
                descr.Errors = new[] { ed };
            }
            return descr;
        }
    }
}
