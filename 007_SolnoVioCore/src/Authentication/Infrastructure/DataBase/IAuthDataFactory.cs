using System.Collections.Generic;
using System.Security.Claims;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Infrastructure.DTO;
using SolnoVio.Core.Authentication.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    /// <summary>
    /// The auth data of the host (users, claims, environments and the claims of each user) as the
    /// modules and the authentication schemes use it. JSON arguments are the DTOs the clients post.
    /// </summary>
    public interface IAuthDataFactory
    {
        IList<User> GetUsers(int id);
        IEnumerable<User> GetUsers(string name);
        User AddUser(string userDto);
        User UpdateUser(string userDto);
        int DeleteUser(int id);
        int DeleteUser(string username);

        IEnumerable<AuthClaim> GetClaims(int id);
        IEnumerable<AuthClaim> GetClaims(string type);
        AuthClaim AddClaim(string claimDto);
        AuthClaim UpdateClaim(string claimDto);
        int DeleteClaim(int claimId);
        int DeleteClaim(string type);

        IEnumerable<AuthEnv> GetEnvironments(int id, bool reload = false);
        IEnumerable<AuthEnv> GetEnvironments(string scope, bool reload = false);
        IEnumerable<AuthEnv> GetEnvironments(ClaimsPrincipal currentUser);
        AuthEnv AddEnvironment(string envDto);
        AuthEnv UpdateEnvironment(string envDto);
        bool DeleteEnvironment(int envId);
        bool DeleteEnvironment(string scope);
        bool EnableUser(int environmentId, string username);
        bool TestEnvironmentConnection(int envId);

        IList<UserClaims> GetIdentityUser(int userid);
        bool SaveIdentityUser(UserClaimsHeadDTO userDto);
        bool CloneIdentityUser(int sourceUserId, int targetUserId);

        IEnumerable<UserIdentity> GetIdentities();
        UserIdentity GetIdentity(Credentials credential);
        UserIdentity GetIdentity(Credentials credential, string scope);
        UserIdentity GetClientID(string clientId);
        UserIdentity GetClientID(string clientId, string scope);
        bool AddIdentity(UserIdentity userIdentity);
    }

    /// <summary>Where the auth data is kept between runs.</summary>
    public interface IAuthStorage
    {
        bool SaveData();
        bool LoadData();
        bool LoadEnvironments();
        bool TestEnvironmentConnection(int envId);
        TypeOfStorage GetTypeOfStorage();
    }

    public partial class AuthStorageInMemory
    {
        // The modules take these results as lists; the store builds lists.
        IList<User> IAuthDataFactory.GetUsers(int id)
        {
            return (IList<User>)GetUsers(id);
        }

        IList<UserClaims> IAuthDataFactory.GetIdentityUser(int userid)
        {
            return (IList<UserClaims>)GetIdentityUser(userid);
        }
    }
}
