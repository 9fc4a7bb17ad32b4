// Stand-in for the VB6 COM server LEBO_ACQCERVED (ProgId LEBO_ACQCERVED.CLSLE_ACQCERVED), the client of the
// business-information provider through which DrameliaService (038) buys and downloads company reports.
// Written from 038's calls. The company database that it is handed (gcon_connect) holds, in tables that no
// part of the tree names (so the names here are the stand-in's own):
//   LE01_AZIENDESERVIZI (LE01_DITTA_CG18, LE01_SERVIZIO, LE01_FLGATTIVO)   the companies enrolled on a service
//                                                                         ("ACQCERVED" purchase, "DWLCERVED" download)
//   LE02_RICHIESTE (LE02_TICKET, LE02_DITTA_CG18, LE02_STATO, LE02_FILE, LE02_IDGRUPPO)  the report requests
//   LE03_INDICATORI (LE03_IDGRUPPO, LE03_CODICE, LE03_VALORE)              the indicators read from a report
// The provider's services can't be had here: the stand-in plays its part from the requests. A request sent
// to buy is kept (the provider's side, for the life of the process) and recorded on its row as sent; the
// state of a sent request is Pronto, of a ticket never sent Errore; the download of a sent request writes
// into FilePath its report as a PDF (0) or as the XML of its indicators (1), built from the request
// (company, ticket). The database side (requests, report file, indicators of a report's XML) is done on the
// connection.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace LEBO_ACQCERVED
{
    /// <summary>A list of values (tickets, indicators) as the component returns it.</summary>
    public class CLSLE_LISTA
    {
        private readonly List<object> _values;

        internal CLSLE_LISTA(IEnumerable<object> values)
        {
            _values = values.ToList();
        }

        public int RowCount => _values.Count;

        public object GetValue(int index) => _values[index];
    }

    [ProgId("LEBO_ACQCERVED.CLSLE_ACQCERVED")]
    public class CLSLE_ACQCERVED
    {
        /// <summary>ValutaStatoRichiesta's answer when the provider gives no state (038's enumStati.Errore).</summary>
        private const int StatoErrore = 0;

        /// <summary>ValutaStatoRichiesta's answer for a report that is ready (038's enumStati.Pronto).</summary>
        private const int StatoPronto = 3;

        /// <summary>The state of a request sent to the provider, waiting for its report (the one 038 downloads).</summary>
        private const int StatoInviata = 2;

        /// <summary>The state of a request whose report has been downloaded.</summary>
        private const int StatoScaricato = 4;

        /// <summary>The requests sent to the provider (company, ticket): the provider's side.</summary>
        private static readonly HashSet<Tuple<int, string>> Inviate = new HashSet<Tuple<int, string>>();

        public object gcon_connect { get; set; }

        public int DittaCorrente { get; set; }

        /// <summary>The folder where the downloaded reports are written.</summary>
        public string FilePath { get; set; } = "";

        public CLSLE_LISTA ListaRapporti { get; private set; } = new CLSLE_LISTA(new object[0]);

        /// <summary>The indicators of the last report parsed: code and value pairs.</summary>
        public CLSLE_LISTA ListaDati { get; private set; } = new CLSLE_LISTA(new object[0]);

        private ADODB.Connection Connessione
        {
            get
            {
                var connection = gcon_connect as ADODB.Connection;
                if (connection == null || connection.State != (int)ADODB.ObjectStateEnum.adStateOpen)
                {
                    throw new COMException("Connessione al database non aperta");
                }
                return connection;
            }
        }

        private ADODB.Recordset Esegui(string sql, params object[] valori)
        {
            var command = new ADODB.Command { ActiveConnection = Connessione, CommandText = sql };
            foreach (var valore in valori)
            {
                command.Parameters.Append(command.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 0, valore));
            }
            return command.Execute();
        }

        private static List<object> Colonna(ADODB.Recordset rs, string nome)
        {
            var values = new List<object>();
            for (; !rs.EOF; rs.MoveNext())
            {
                values.Add(rs.Fields[nome].Value);
            }
            return values;
        }

        /// <summary>True when the company database holds the service's tables.</summary>
        public bool VerificaTabelleDatabase()
        {
            var rs = Esegui("SELECT CASE WHEN OBJECT_ID('LE01_AZIENDESERVIZI', 'U') IS NOT NULL AND OBJECT_ID('LE02_RICHIESTE', 'U') IS NOT NULL " +
                            "AND OBJECT_ID('LE03_INDICATORI', 'U') IS NOT NULL THEN 1 ELSE 0 END AS TABELLE");
            return !rs.EOF && Convert.ToInt32(rs.Fields["TABELLE"].Value) == 1;
        }

        /// <summary>The companies enrolled and active on the service.</summary>
        public int[] EstraiAziendeAttiveServizio(string servizio)
        {
            var rs = Esegui("SELECT LE01_DITTA_CG18 FROM LE01_AZIENDESERVIZI WHERE LE01_SERVIZIO = ? AND LE01_FLGATTIVO = 1 ORDER BY LE01_DITTA_CG18", servizio);
            return Colonna(rs, "LE01_DITTA_CG18").Select(Convert.ToInt32).ToArray();
        }

        private List<object> Richieste(int stato)
        {
            return Colonna(Esegui("SELECT LE02_TICKET FROM LE02_RICHIESTE WHERE LE02_DITTA_CG18 = ? AND LE02_STATO = ? ORDER BY LE02_TICKET", DittaCorrente, stato), "LE02_TICKET");
        }

        /// <summary>Sends the current company's requests in the state to the provider and records them as sent.</summary>
        public void VerificaRichiesteAcquistoPerStato(int stato)
        {
            foreach (var ticket in Richieste(stato).Select(Convert.ToString))
            {
                lock (Inviate) Inviate.Add(Tuple.Create(DittaCorrente, ticket));
                Esegui("UPDATE LE02_RICHIESTE SET LE02_STATO = ? WHERE LE02_TICKET = ? AND LE02_DITTA_CG18 = ?", StatoInviata, ticket, DittaCorrente);
            }
        }

        private bool Inviata(string ticket)
        {
            lock (Inviate) return Inviate.Contains(Tuple.Create(DittaCorrente, ticket));
        }

        /// <summary>The tickets of the current company's requests in the state (bought, waiting for their report).</summary>
        public void ListaProdottiScaricabili(int stato)
        {
            ListaRapporti = new CLSLE_LISTA(Richieste(stato));
        }

        /// <summary>The provider's state of the current company's request: Pronto once sent, else Errore.</summary>
        public int ValutaStatoRichiesta(string ticket)
        {
            return Inviata(ticket) ? StatoPronto : StatoErrore;
        }

        /// <summary>Downloads the report of a sent request (0 PDF, 1 XML) into FilePath as ticket.pdf or ticket.xml.</summary>
        public bool DownloadProdotto(string ticket, int modo)
        {
            if (!Inviata(ticket))
            {
                return false;
            }
            var file = FilePath + ticket + (modo == 0 ? ".pdf" : ".xml");
            if (modo == 0)
            {
                File.WriteAllBytes(file, MGUO_STDOCUMENTI.CLSMG_STDOCUMENTI.Pdf(new[] { "Rapporto " + ticket, "Ditta: " + DittaCorrente }));
            }
            else
            {
                new XElement("Rapporto", new XElement("Ditta", DittaCorrente), new XElement("Ticket", ticket)).Save(file);
            }
            return true;
        }

        /// <summary>Records the downloaded report on the request; the answer is the request's indicator group.</summary>
        public int AggiornaStatoRichiesta(string ticket, string fileName)
        {
            var rs = Esegui("UPDATE LE02_RICHIESTE SET LE02_STATO = ?, LE02_FILE = ? OUTPUT INSERTED.LE02_IDGRUPPO WHERE LE02_TICKET = ? AND LE02_DITTA_CG18 = ?",
                            StatoScaricato, fileName, ticket, DittaCorrente);
            return rs.EOF || rs.Fields["LE02_IDGRUPPO"].Value is DBNull ? 0 : Convert.ToInt32(rs.Fields["LE02_IDGRUPPO"].Value);
        }

        /// <summary>Reads the indicators of a report's XML: each element with a value and no child elements.</summary>
        public void ParseXml(string fileName)
        {
            ListaDati = new CLSLE_LISTA(XDocument.Load(fileName).Descendants()
                .Where(e => !e.HasElements && e.Value.Trim() != "")
                .Select(e => (object)new[] { e.Name.LocalName, e.Value.Trim() }));
        }

        /// <summary>Stores the parsed indicators under the group.</summary>
        public bool RegistraIndicatori(int idGruppo)
        {
            for (var i = 0; i < ListaDati.RowCount; i++)
            {
                var dato = (string[])ListaDati.GetValue(i);
                Esegui("INSERT INTO LE03_INDICATORI (LE03_IDGRUPPO, LE03_CODICE, LE03_VALORE) VALUES (?, ?, ?)", idGruppo, dato[0], dato[1]);
            }
            return ListaDati.RowCount > 0;
        }
    }
}
