using Newtonsoft.Json;
using System.Collections.Generic;

// ReSharper disable once CheckNamespace
namespace WebApi.Shared
{
    /// <summary>
    /// Gives one connection string for callers that need any available one.
    /// </summary>
    public interface IConnectionStringSearcher
    {
        string GetFirstConnectionStringAvailable();
    }

    /// <summary>
    /// Memoria di provider
    /// </summary>
    public interface IStorageProvider
    {
        /// <summary>
        /// Legge gli utenti alyante corredati di permessi e ruoli n base alla richiesta
        /// </summary>
        /// <param name="alyanteUsers">Utenti validi nel server</param>
        /// <param name="scope">Campi e permessi di per utente</param>
        /// <returns>Una lista dei soli utenti validi in base allo scope</returns>
        IList<string> GetWebApiUsers(string[] alyanteUsers, string scope);
    }
}
