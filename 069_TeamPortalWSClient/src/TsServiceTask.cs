/*
 * Runs one relay pass: fetches pending messages, sends each to the portal, and marks it 1 on
 * success or -1 on failure. Any exception ends the pass, and messages not yet marked keep flag 0,
 * so the next pass picks them up.
 */
using System;
using SolraDex.Interceptor.BaseLibrary;

namespace TeamPortalWSClient
{
    public class TsServiceTask
    {
        public IJalvotroLog log { get; set; }

        public void executeflow(string wsEndPoint, string connstring)
        {
            WsTpOperations wsOp = new WsTpOperations(wsEndPoint, connstring);
            // Passed on before any call so the operations log too; a null log leaves both silent.
            wsOp.log = log;
            try
            {
                // 1 - ottengo tutti i messaggi non processati
                var dtList = wsOp.ExtractNotProcessedMessages();

                foreach (var m in dtList)
                {
                    var replyDescr=wsOp.NotifyToPortal(m);
                    if(replyDescr.IsOk)
                        wsOp.SetMessageState_Processed(m.ID, 1);
                    else
                        wsOp.SetMessageState_Processed(m.ID, -1);
                }
   
            }
            catch (Exception ex)
            {
                if (log != null)
                    log.writeErrorLog(string.Format("executeflow error. {0} -{1}",ex.Message,ex.StackTrace));
            }
        }
    }
}
