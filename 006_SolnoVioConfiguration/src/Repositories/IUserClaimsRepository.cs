using SolnoVio.Configuration.Repositories.DTOs;

namespace SolnoVio.Configuration.Repositories
{
    public interface IUserClaimsRepository
    {
        /// <summary>
        /// Keyed by user id, since the result type has no IAuthDTO id.
        /// </summary>
        IAuthUserClaimsEnvsDTO Get(int userId);
        bool Set(IAuthUserClaimsEnvsDTO dto);
    }
}
