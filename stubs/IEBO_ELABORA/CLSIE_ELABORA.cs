// Stand-in for the VB6 COM server IEBO_ELABORA (ProgId IEBO_ELABORA.CLSIE_ELABORA), the ERP's import/export
// processor that 051 runs on each database with an open ADO connection. The processor is not rebuilt: it
// checks the connection and the database it is handed and processes nothing (0); without them it reports
// the error as the processor does (-1, Stato, DescrizioneErrore).
using System.Runtime.InteropServices;

namespace IEBO_ELABORA
{
    [ProgId("IEBO_ELABORA.CLSIE_ELABORA")]
    public class CLSIE_ELABORA
    {
        public object ConnectionADO { get; set; }
        public string NomeServer { get; set; }
        public string UtenteSQL { get; set; }
        public string PwdUtenteSQL { get; set; }

        public int Stato { get; private set; }

        public string DescrizioneErrore { get; private set; } = "";

        public long Elabora(string nomeDatabase)
        {
            var connection = ConnectionADO as ADODB.Connection;
            if (connection == null || connection.State != (int)ADODB.ObjectStateEnum.adStateOpen || string.IsNullOrEmpty(nomeDatabase))
            {
                Stato = 1;
                DescrizioneErrore = "Elabora: connessione al database non aperta";
                return -1;
            }
            Stato = 0;
            DescrizioneErrore = "";
            return 0;
        }
    }
}
