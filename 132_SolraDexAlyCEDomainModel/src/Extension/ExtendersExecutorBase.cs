namespace SolraDex.AlyCE.DomainModel.Extension
{
    using System;
    using System.Collections.Generic;
    using SolraDex.AlyCE.Extension;

    /// <summary>
    /// Classe di base per la gestione delle estensioni.
    /// </summary>
    /// <typeparam name="T">Tipo che specifica l'interfaccia dell'estensione.</typeparam>
    public class ExtendersExecutorBase<T> : IExtenderExecutor where T : class
    {
        /// <summary>
        /// Lista delle estensioni registrate.
        /// </summary>
        protected List<T> RegisteredExtenders;

        /// <summary>
        /// Inizializza una nuova istanza della clsse <see cref="ExtendersExecutorBase{T}"/>.
        /// </summary>
        public ExtendersExecutorBase()
        {
            this.RegisteredExtenders = new List<T>();
        }

        /// <summary>
        /// Aggiunge una nuova estensione.
        /// </summary>
        /// <param name="extender">L'estensione da aggiungere.</param>
        /// <exception cref="ArgumentNullException">extender è null.</exception>
        void IExtenderExecutor.Add(IPluginExtension extender)
        {
            // A non-null extender that is not a T fails this cast with InvalidCastException.
            this.Add((T)(object)extender);
        }

        /// <summary>
        /// Aggiunge una nuova estensione.
        /// </summary>
        /// <param name="extender">L'estensione da aggiungere.</param>
        /// <exception cref="ArgumentNullException">extender è null.</exception>
        public void Add(T extender)
        {
            // Null is rejected so that the later reflective invocation never gets a null target.
            if (extender == null)
                throw new ArgumentNullException("extender");

            this.RegisteredExtenders.Add(extender);
        }
    }
}
