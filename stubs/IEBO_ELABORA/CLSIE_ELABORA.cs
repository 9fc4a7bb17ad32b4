// Stand-in for the VB6 COM server IEBO_ELABORA (ProgId IEBO_ELABORA.CLSIE_ELABORA), the ERP's import/export
// processor that 051 runs on each database with an open ADO connection. The processor runs the jobs of the
// queue IE49_TODO that are due (IE49_INDSTATO 0, 1, 32: "Da elaborare" in 050's list). The import/export
// layouts that it would apply are not rebuilt: each due job is closed as processed with an error (state 90,
// "Errore in elaborazione", with the reason in IE49_DESCRERR), and Elabora returns how many jobs it took.
// Without an open connection or a database, or on a database error, it reports the error as the processor
// does (-1, Stato, DescrizioneErrore).
using System;
using System.Runtime.InteropServices;

namespace IEBO_ELABORA
{
    [ProgId("IEBO_ELABORA.CLSIE_ELABORA")]
    public class CLSIE_ELABORA
    {
        private const string NonEseguito = "Elaborazione non eseguita: i tracciati di import/export non sono disponibili";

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
            try
            {
                var command = new ADODB.Command
                {
                    ActiveConnection = connection,
                    CommandText = "UPDATE IE49_TODO SET IE49_INDSTATO = 90, IE49_DATAELAB = GETDATE(), IE49_DESCRERR = ? " +
                                  "OUTPUT INSERTED.IE49_ID WHERE IE49_INDSTATO IN (0, 1, 32)",
                };
                command.Parameters.Append(command.CreateParameter("DESCRERR", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, NonEseguito));
                long taken = command.Execute().RecordCount;
                Stato = 0;
                DescrizioneErrore = "";
                return taken;
            }
            catch (Exception ex)
            {
                Stato = 1;
                DescrizioneErrore = "Elabora: " + ex.Message;
                return -1;
            }
        }
    }
}
