using SolnoVio.Configuration.Repositories.DTOs;
using System.Collections.Generic;

namespace SolnoVio.Configuration.Repositories
{
    /// <summary>
    /// No access modifier, so this interface is internal to the assembly.
    /// </summary>
    interface IEnvsRepository
    {
        /// <summary>
        /// Callers that omit isProduction pass false.
        /// </summary>
        IList<IAuthEnvDTO> List(bool isProduction = false);
        IAuthEnvDTO Get(int id);
    }
}
