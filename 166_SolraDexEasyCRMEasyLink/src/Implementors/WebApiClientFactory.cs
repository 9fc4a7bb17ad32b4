/*
 * Creates IWebApiClient connections in one of three ways: by logging in with a username and
 * password, or directly from existing access and refresh tokens or from an API key. The token and
 * API key variants can optionally confirm the credentials with a Users.GetMe call before returning
 * the client.
 */
using System;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;
using SolraDex.EasyCRM.EasyLink.Utils;

namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    /// <summary>
    /// <see cref="WebApiClient"/> factory implementation.
    /// </summary>
    internal class WebApiClientFactory : IWebApiClientFactory
    {
        #region IWebApiClientFactory implementation
        /// <summary>
        /// Checks every argument before any network call, so invalid input fails with an argument
        /// exception and no login request is sent.
        /// </summary>
        public async Task<IWebApiClient> ConnectByCredentials(Uri webServiceAddress, string applicationName, string webApiVersion, string username, string password)
        {
            // VERIFY
            if (string.IsNullOrWhiteSpace(applicationName))
                throw new ArgumentException("applicationName cannot be null or whitespace.", nameof(applicationName));
            // The null check must come before IsAbsoluteUri, which would otherwise dereference
            // null.
            if (webServiceAddress == null)
                throw new ArgumentNullException(nameof(webServiceAddress), "webServiceAddress must not be null");
            if (!webServiceAddress.IsAbsoluteUri)
                throw new ArgumentException("webServiceAddress must be an absolute URI", nameof(webServiceAddress));
            if (string.IsNullOrWhiteSpace(username))
                throw new ArgumentException("username cannot be null or whitespace.", nameof(username));
            if (string.IsNullOrWhiteSpace(password))
                throw new ArgumentException("password cannot be null or whitespace.", nameof(password));
            if (string.IsNullOrWhiteSpace(webApiVersion))
                throw new ArgumentException("webApiVersion cannot be null or whitespace.", nameof(webApiVersion));

            // MAKE LOGIN CALL
            var url = new Uri(webServiceAddress, $"api/{webApiVersion}/Auth/Login");
            // The login call has no token yet, so the auth container is null, and it uses fresh
            // default options because no client exists yet. The returned access and refresh tokens
            // seed the new client.
            var regResult = await HttpUtils.ExecuteRequest<LoginResult>(
                url,
                System.Net.Http.HttpMethod.Post,
                applicationName,
                new WebApiClientOptions(),
                null,
                new CredentialsRequest()
                {
                    Username = username,
                    Password = password
                });

            // INSTALL TOKEN
            return new WebApiClient(webServiceAddress, applicationName, webApiVersion, username, regResult.AccessToken, regResult.RefreshToken);
        }

        public IWebApiClient ConnectByTokens(Uri webServiceAddress, string applicationName, string webApiVersion, string authToken, string refreshToken)
        {
            // No login happens here, so the username is null and the tokens are taken as given,
            // without validation.
            return new WebApiClient(webServiceAddress, applicationName, webApiVersion, null, authToken, refreshToken);
        }
        public async Task<IWebApiClient> ConnectByTokens(Uri webServiceAddress, string applicationName, string webApiVersion, string authToken, string refreshToken, bool checkKey)
        {
            var client = this.ConnectByTokens(webServiceAddress, applicationName, webApiVersion, authToken, refreshToken);
            // When checkKey is set, a Users.GetMe round trip proves the tokens work. Any failure
            // propagates from the await, and no client is returned.
            if (checkKey)
                await client.Users.GetMe();
            return client;
        }
        public IWebApiClient ConnectByApiKey(Uri webServiceAddress, string applicationName, string webApiVersion, string apiKey)
        {
            // Uses the five-argument WebApiClient constructor, which takes the API key in place of
            // a token pair.
            return new WebApiClient(webServiceAddress, applicationName, webApiVersion, null, apiKey);
        }
        public async Task<IWebApiClient> ConnectByApiKey(Uri webServiceAddress, string applicationName, string webApiVersion, string apiKey, bool checkKey)
        {
            var client = this.ConnectByApiKey(webServiceAddress, applicationName, webApiVersion, apiKey);
            // Same optional GetMe check as the token variant, applied to the API key.
            if (checkKey)
                await client.Users.GetMe();
            return client;
        }
        #endregion

    }
}
