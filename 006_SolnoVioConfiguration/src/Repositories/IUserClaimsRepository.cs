/*
 * Reads a user's claims container by user id and saves one back, reporting a bool.
 */
using FenriVia.Configurator.Repositories.DTOs;

namespace FenriVia.Configurator.Repositories
{
    public interface IUserClaimsRepository
    {
        IAuthUserClaimsEnvsDTO Get(int userId);
        bool Set(IAuthUserClaimsEnvsDTO dto);
    }
}
