/*
 * A plain holder for TipoNumerazione, Anno, Sezionale and Data, filled by the constructor and
 * still writable through public setters.
 */
namespace SolraDex.Alyante.CO_TabelleModulo
{
    public class SaveAndGetNextAvailableNumberParams
    {
        /// <summary>
        /// Arguments are stored as given, with no validation.
        /// </summary>
        public SaveAndGetNextAvailableNumberParams(int tipoNumerazione,decimal anno,string sezionale,System.DateTime dt)
        {
            Sezionale = sezionale;
            Anno = anno;
            this.TipoNumerazione = tipoNumerazione;
            this.Data = dt;
        }

        public decimal Anno { get; set; }

        public string Sezionale { get; set; }

        public int TipoNumerazione { get; set; }

        public System.DateTime Data { get; set; }
    }
}
