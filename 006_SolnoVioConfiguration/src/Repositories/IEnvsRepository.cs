/*
 * Internal contract to list environments by a production flag, false by default, or get one.
 */
using FenriVia.Configurator.Repositories.DTOs;
using System.Collections.Generic;

namespace FenriVia.Configurator.Repositories
{
    interface IEnvsRepository
    {
        IList<IAuthEnvDTO> List(bool isProduction = false);
        IAuthEnvDTO Get(int id);
    }
}
