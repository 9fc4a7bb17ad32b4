using System;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Model;

namespace SolnoVio.Core.Authentication.Service
{
    /// <summary>Finds the identity of a caller in the auth data, for every authentication scheme.</summary>
    public interface IAuthenticationService
    {
        /// <summary>The identity for the user name and password, or null; with a scope, its environment's claims too.</summary>
        UserIdentity Authenticate(Credentials credentials, string scope);

        /// <summary>The identity of an account already vouched for (token, directory), or null.</summary>
        UserIdentity FindIdentity(string name, string scope);
    }

    public class AuthenticationService : IAuthenticationService
    {
        private readonly IAuthDataFactory _factory;

        public AuthenticationService(IAuthDataFactory factory)
        {
            if (factory == null) throw new ArgumentNullException("factory");
            _factory = factory;
        }

        public UserIdentity Authenticate(Credentials credentials, string scope)
        {
            if (credentials == null || string.IsNullOrEmpty(credentials.UserName) || string.IsNullOrEmpty(credentials.Password))
                return null;
            return string.IsNullOrEmpty(scope) ? _factory.GetIdentity(credentials) : _factory.GetIdentity(credentials, scope);
        }

        public UserIdentity FindIdentity(string name, string scope)
        {
            if (string.IsNullOrEmpty(name)) return null;
            return string.IsNullOrEmpty(scope) ? _factory.GetClientID(name) : _factory.GetClientID(name, scope);
        }
    }
}
