/*
 * Reads users from the _db Users table, and treats an id of zero or a blank name as a request for
 * every user.
 */
using System.Linq;
using WebApi.Shared;
using Simple.Data;
using System.Collections.Generic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        #region Methods
	    public IEnumerable<User> GetUsers(int id)
        {
	        // Zero means all users; any other id, negative included, is matched exactly.
	        return id == 0
	                   ? _db.Users.All().ToList<User>()
	                   : _db.Users.FindAllById(id).ToList<User>();
        }

        public IEnumerable<User> GetUsers(string name)
        {
            // A null, empty or whitespace-only name returns the full list rather than nothing.
            return string.IsNullOrWhiteSpace(name)
                       ? _db.Users.All().ToList<User>()
                       : _db.Users.FindAllByName(name).ToList<User>();
        }
        #endregion
    }
}
