/*
 * Exposes a client's connection settings and current tokens. GetAuthTokenContainer packs the token
 * and its mode for the proxies' HTTP calls.
 */
using System;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;

namespace SolraDex.EasyCRM.EasyLink.Contracts
{
    public interface IWebApiClientAuthentication
    {
        Uri WebServiceAddress { get; }
        string ApplicationName { get; }
        string WebApiVersion { get; }
        string Username { get; }
        string AuthToken { get; }
        string RefreshToken { get; }
        AuthTokenMode AuthTokenMode { get; }
        IAuthTokenContainer GetAuthTokenContainer();
    }
}
