/*
 * Holds the settings for one price-recalculation request, keyed by the company code passed to the
 * constructor. The constructor fills in defaults for currency, option code, price list, priority
 * and start mode, and leaves the other properties for the caller to set. ToString gives a short
 * text of six of these values.
 */
using System;
using SolraDex.AlyCE;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class RicalcoloPrezziServiceConfigurations
    {
        public long        Ditta               { get; set; }
        public int         TipoPriorita        { get; set; }
        public DateTime    DataElaborazione    { get; set; }
        public int         InUsoADecorrere     { get; set; }
        public string      CodiceArticolo      { get; set; }
        public string      CodiceOpzione       { get; set; }
        public int         NumeroListinoSelezionato { get; set; }
        public string      Deposito            { get; set; }
        public string      Destinatario        { get; set; }
        public string      Valuta          { get; set; }
        public int         TipoCf          { get; set; }
        public long        CodiceCF        { get; set; }
 
        public RicalcoloPrezziServiceConfigurations(long ditta)
        {
            Ditta     = ditta;
            Valuta    = "EURO";
            NumeroListinoSelezionato = 0;
            // The option code defaults to 20 spaces rather than an empty string, so a fixed-width
            // value is present even when none is set.
            CodiceOpzione            = string.Empty.PadRight(20);
            TipoPriorita             = 0;
            InUsoADecorrere          = 0;
        }
        public override string ToString()
        {
            // Only six of the twelve properties appear. With default settings the output reads
            // "Ditta: 5, Valuta: EURO, CodiceOpzione: " followed by 20 spaces.
            return string.Format("{0}: {1}, {2}: {3}, {4}: {5}, {6}: {7}, {8}: {9}, {10}: {11}",
                nameof(Ditta), Ditta, nameof(Valuta), Valuta, nameof(CodiceOpzione), CodiceOpzione,
                nameof(NumeroListinoSelezionato), NumeroListinoSelezionato, nameof(TipoPriorita), TipoPriorita, 
                nameof(InUsoADecorrere), InUsoADecorrere);
        }
    }
}
