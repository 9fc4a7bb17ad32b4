/*
 * User-record contract: list, get or delete by id, save returning an int, and copy one user onto
 * another.
 */
using FenriVia.Configurator.Repositories.DTOs;
using System.Collections.Generic;

namespace FenriVia.Configurator.Repositories
{
    public interface IUsersRepository
    {
        IList<IAuthUserDTO> List();
        IAuthUserDTO Get(int id);
        int Set(IAuthUserDTO dto);
        bool Del(int id);
        bool Copy(IAuthUserDTO sourceDto, IAuthUserDTO targetDto);
    }
}
