using SolraDex.AlyCE.Common.Authentication;


namespace SolraDex.AlyCE.Common.Environment {
    /// <summary>
    /// Da utilizzare per caricare i dati desiderati all'inizio della sessione corrente;
    /// </summary>
    public interface IApplicationInitializer {
        /// <summary>
        /// Called at the start of the session to load whatever data the application needs up front.
        /// </summary>
        void InitializeApplication(ISession sessionInfo);
    }
}
