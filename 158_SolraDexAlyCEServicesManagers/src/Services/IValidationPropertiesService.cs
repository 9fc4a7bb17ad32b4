using System;
using System.Reflection;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Services.Managers.Services
{
    /// <summary>
    /// Espone un metodo per applicare una funzione di validazione su ogni proprietà delle entità (una alla volta).
    /// </summary>
    interface IValidationPropertiesService : IDisposable
    {
        /// <summary>
        /// Esegue la validazione definita sul predicato passato per argomento.
        /// Per ogni proprietà di ogni entità viene invocato <paramref name="predicate"/>.
        /// Nell'algoritmo che esegue il controllo: se la validazione sulla proprietà specificata viene rispettata il predicato deve restituire <see langword="true"/>, in caso contrario <see langword="false"/>.
        /// </summary>
        /// <param name="predicate">Il predicato della validazione da applicare su ogni proprietà di ogni entità.</param>
        bool Apply(Func<BaseEntity, PropertyInfo, bool> predicate);
    }
}
