/*
 * Reads claims from the Claims table of the in-memory store, returning every row when the filter
 * is empty and only matching rows otherwise.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using System.Collections.Generic;
using System.Linq;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    using Simple.Data;
    using WebApi.Shared;

    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public IEnumerable<AuthClaim> GetClaims(int id)
        {
            // An id of 0 means no filter, so GetClaims(0) returns every claim rather than none.
            return id == 0 ? _db.Claims.All().ToList<AuthClaim>() : _db.Claims.FindAllById(id).ToList<AuthClaim>();
        }

        public IEnumerable<AuthClaim> GetClaims(string type)
        {
            // A type that is null, empty or only whitespace returns all claims, like id 0 above.
            return string.IsNullOrWhiteSpace(type) ? _db.Claims.All().ToList<AuthClaim>() : _db.Claims.FindAllByType(type).ToList<AuthClaim>();
        }
    }
}
