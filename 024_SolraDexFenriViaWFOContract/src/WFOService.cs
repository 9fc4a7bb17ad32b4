using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.FenriVia.WFO.MonEngine;

namespace SolraDex.FenriVia.WFO.Contract
{
    /// <summary>
    /// Implementazione del client del servizio WCF WFO
    /// </summary>
    public class WFOService : IWFOServiceContract, IServiceActivation
    {
        /// <summary>
        /// Elaborazione degli eventi
        /// </summary>
        /// <param name="sqlConnection">Stringa di connessione (solo per scrittura firma in Ce_Campi da parte del Gestore)</param>
        /// <param name="error">Errore occorso durante l'invocazione</param>
        /// <returns>Codice di stato</returns>
        public int ElaboraEventiWFO(string sqlConnection, out string error)
        {
            // An empty string is rejected with the same exception as null.
            if (String.IsNullOrEmpty(sqlConnection))
            {
                throw new ArgumentNullException("sqlConnection");
            }

            // Impostazione dell'errore
            error = null;

            // -1 stays the result whenever initialization fails or any exception is caught.
            int rValue = -1;

            try
            {
                SolraDex.FenriVia.WFO.MonEngine.BackWorker client = new SolraDex.FenriVia.WFO.MonEngine.BackWorker(sqlConnection, "");

                // Inizializzazione della connessione
                if (client.Initialize() != 0)
                {
                    // When initialization fails, the caller gets -1 with error still null, so a
                    // null error does not mean success.
                    return rValue;
                }

                // Invocazione del servizio
                rValue = client.ElaboraEventi();
                // The return value comes from ElaboraEventi, but error text is filled only when
                // StatusCode is nonzero.
                if (client.StatusCode != 0)
                {
                    error = client.ErrorDescription;
                }
            }
            catch (Exception exc)
            {
                // The full exception text, including the stack trace, goes into error, and the
                // status stays -1.
                error = exc.ToString();
            }

            return rValue;
        }
    }
}
