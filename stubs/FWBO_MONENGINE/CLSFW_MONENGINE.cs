// Stand-in for the VB6 COM server FWBO_MONENGINE (ProgId FWBO_MONENGINE.CLSFW_MONENGINE), the ERP's event
// monitor engine that 051 drives with an open ADO connection: it would turn the logged events into
// real-time and summary notices. The engine is not rebuilt: it checks the connection it is handed and
// sends no notice (0 processed); without an open connection it reports the error as the engine does
// (-1, descError, Stato).
using System.IO;
using System.Runtime.InteropServices;

namespace FWBO_MONENGINE
{
    [ProgId("FWBO_MONENGINE.CLSFW_MONENGINE")]
    public class CLSFW_MONENGINE
    {
        public object ConnectionADO { get; set; }

        /// <summary>The file where the engine appends its errors.</summary>
        public string NomeFileLogErrori { get; set; }

        public string descError { get; private set; } = "";

        public int Stato { get; private set; }

        public int ElaboraLogTempoReale()
        {
            return Elabora("ElaboraLogTempoReale");
        }

        public int ElaboraLogRiepilogativo()
        {
            return Elabora("ElaboraLogRiepilogativo");
        }

        private int Elabora(string name)
        {
            var connection = ConnectionADO as ADODB.Connection;
            if (connection == null || connection.State != (int)ADODB.ObjectStateEnum.adStateOpen)
            {
                Stato = 1;
                descError = name + ": connessione al database non aperta";
                if (!string.IsNullOrEmpty(NomeFileLogErrori))
                {
                    File.AppendAllText(NomeFileLogErrori, descError + System.Environment.NewLine);
                }
                return -1;
            }
            Stato = 0;
            descError = "";
            return 0;
        }
    }
}
