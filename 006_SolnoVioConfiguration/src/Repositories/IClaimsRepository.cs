/*
 * Contract to list claim types, get one by id, or save one, returning an int.
 */
using FenriVia.Configurator.Repositories.DTOs;
using System.Collections.Generic;

namespace FenriVia.Configurator.Repositories
{
    public interface IClaimsRepository
    {
        IList<IAuthClaimDTO> List();
        IAuthClaimDTO Get(int id);
        int Set(IAuthClaimDTO dto);
    }
}
