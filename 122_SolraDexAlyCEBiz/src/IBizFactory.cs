namespace SolraDex.AlyCE.Biz
{
    using SolraDex.AlyCE.Services;

    /// <summary>
    /// Interfaccia comune di tutte le Biz Factory
    /// </summary>
    /// <remarks>Con la nuova versione permette di costruire solo le Biz</remarks>
    public interface IBizFactory
    {
        /// <summary>
        /// Instanzia un particolare Biz associato ad un'applicazione e ad una'interfaccia generica come argomento
        /// </summary>
        /// <typeparam name="TBiz">Interfaccia generica che descrive il Biz</typeparam>
        /// <returns>Istanza tipizzata del biz</returns>
        TBiz CreateBiz<TBiz>() where TBiz : class, IBiz;

        /// <summary>
        /// Instanzia un biz a partire dal suo nome (ad esempio per le gterminologie da configurazione)
        /// </summary>
        /// <param name="bizName">Nome del biz</param>
        /// <returns>Istanza del biz</returns>
        IBiz CreateBiz(string bizName);

        /// <summary>
        /// Instanzia un biz a partire dal nome della root entity mediante opportuno meccanismo di associazione
        /// </summary>
        /// <param name="entityRootName">Nome della root entity</param>
        /// <returns>Istanza del biz</returns>
        IBiz CreateBizFromEntityRoot(string entityRootName);

        /// <summary>
        /// Instanzia un particolare Biz associato ad una specifica assembly e ad una'interfaccia di tipo "argomento"
        /// </summary>
        /// <remarks>Se il Biz non viene trovato nell'assembly specificato cerca tra tutte le assembly attualmente caricate in memoria (domain root)</remarks>
        /// <typeparam name="TBiz">Interfaccia generica che descrive il Biz</typeparam>
        /// <param name="assemblyName">Assembly che ospita l'implementazione del Biz</param>
        /// <param name="fullClassName">Classe che implementa il Biz</param>
        /// <returns>Istanza del biz come Interfaccia generica</returns>
        TBiz CreateBiz<TBiz>(string assemblyName, string fullClassName);

        /// <summary>
        /// Instanzia un particolare Service associato ad un'applicazione e ad un'interfaccia generica come argomento
        /// </summary>
        /// <typeparam name="TService">Interfaccia generica che descrive il Service</typeparam>
        /// <returns>Istanza tipizzata del biz</returns>
        TService CreateService<TService>() where TService : class, IServiceActivation;
    }
}
