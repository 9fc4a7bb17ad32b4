using System.Data.SqlClient;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Environment;


namespace SolraDex.AlyCE.Common {
    /// <summary>
    /// Ciclo di vita di una sessione:
    /// Accesso al database: SessionProvider.CreateSession(); => Login
    /// Lavoro dell'utente (carica bz, lancia processi, ecc.)
    /// Chiusura del programma: SessionProvider.DestroySession(); => Logout
    /// </summary>
    public class DefaultSession : ServerSession {
        /// <summary>
        /// With IsMultiDb set, a ConnectionProvider is built; otherwise a StaticConnectionProvider
        /// is built. The choice is made each time this override runs.
        /// </summary>
        protected override IConnectionProvider CreateConnectionProvider() {
            if (IsMultiDb) {
                return new ConnectionProvider();
            }
            return new StaticConnectionProvider();
        }
    }
}
