using System.Collections;
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_Elaborazioni
{
    /// <summary>
    /// Ritorna una serie di dati e una serie di informazioni di base sulle colonne utili al client
    /// </summary>
    public class TestateReturn
    {
        /// <summary>
        /// Dati recuperati sulla base dei filtri
        /// </summary>
        public IEnumerable<IDictionary> Dati { get; private set; }

        /// <summary>
        /// Informazioni sulle colonne in cui dati sono presenti
        /// </summary>
        public List<string> Colonne { get; private set; }

        /// <summary>
        /// Metodo costruttore
        /// </summary>
        /// <param name="dati">Dati recuperati sulla base dei filtri</param>
        /// <param name="colonne">Informazioni sulle colonne in cui dati sono presenti</param>
        public TestateReturn(IEnumerable<IDictionary> dati, List<string> colonne)
        {
            // The sequence is stored without being enumerated, so a lazy query would run again
            // each time Dati is enumerated.
            this.Dati = dati;
            // The list is kept by reference and null is accepted; nothing checks that these names
            // match the keys in Dati.
            this.Colonne = colonne;
        }
    }
}
