// Stand-in for the VB6 COM server FWBO_MONENGINE (ProgId FWBO_MONENGINE.CLSFW_MONENGINE), the ERP's event
// monitor engine that 051 drives with an open ADO connection. The engine turns the logged events
// (FW8I_MONLOGATT, by activation FW8H_MONREGISTRAZ) into real-time and summary notices and marks them
// processed. The notices themselves (messages and mails to the users) are not rebuilt: the stand-in takes
// the pending events of the database it is handed, as 074's LogEventoGestionaleService selects them (the
// workflow activations FW8Y_ATTIVAZIONIWFO are left to the WFO engine), marks them processed with the
// error flag set (no notice was sent) and returns how many they were. A database error is reported as the
// engine reports its errors (-1, Stato, descError and a line in NomeFileLogErrori).
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace FWBO_MONENGINE
{
    [ProgId("FWBO_MONENGINE.CLSFW_MONENGINE")]
    public class CLSFW_MONENGINE
    {
        private const string TempoReale =
            @"UPDATE w SET FW8I_FLGELABORATA = 1, FW8I_DATAELAB = GETDATE(), FW8I_FLGERRELAB = 1
OUTPUT INSERTED.FW8I_ID
FROM FW8I_MONLOGATT w
     INNER JOIN FW8H_MONREGISTRAZ ON FW8H_ID = w.FW8I_ATTREG_FW8H
     LEFT JOIN FW8Y_ATTIVAZIONIWFO ON FW8Y_ID_FW8H = FW8H_ID
WHERE w.FW8I_FLGELABORATA = 0 AND FW8Y_ID_FW8H IS NULL AND ISNULL(w.FW8I_INDVALIDA, 0) = 0";

        private const string Riepilogativo =
            @"UPDATE FW8I_MONLOGATT SET FW8I_FLGELABRIEP = 1, FW8I_DATAELABRIEP = GETDATE(), FW8I_FLGERRRIEP = 1
OUTPUT INSERTED.FW8I_ID
WHERE FW8I_FLGELABRIEP = 0 AND ISNULL(FW8I_INDVALIDA, 0) = 0";

        public object ConnectionADO { get; set; }

        /// <summary>The file where the engine appends its errors.</summary>
        public string NomeFileLogErrori { get; set; }

        public string descError { get; private set; } = "";

        public int Stato { get; private set; }

        public int ElaboraLogTempoReale()
        {
            return Elabora("ElaboraLogTempoReale", TempoReale);
        }

        public int ElaboraLogRiepilogativo()
        {
            return Elabora("ElaboraLogRiepilogativo", Riepilogativo);
        }

        private int Elabora(string name, string sql)
        {
            var connection = ConnectionADO as ADODB.Connection;
            if (connection == null || connection.State != (int)ADODB.ObjectStateEnum.adStateOpen)
            {
                return Errore(name + ": connessione al database non aperta");
            }
            try
            {
                var processed = connection.Execute(sql).RecordCount;
                Stato = 0;
                descError = "";
                return processed;
            }
            catch (Exception ex)
            {
                return Errore(name + ": " + ex.Message);
            }
        }

        private int Errore(string message)
        {
            Stato = 1;
            descError = message;
            if (!string.IsNullOrEmpty(NomeFileLogErrori))
            {
                File.AppendAllText(NomeFileLogErrori, message + Environment.NewLine);
            }
            return -1;
        }
    }
}
