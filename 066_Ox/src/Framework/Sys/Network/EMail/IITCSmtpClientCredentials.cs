/*
 * Holds a user name and password for SMTP login along with an ICredentialsByHost, which returns
 * credentials per host, port and authentication type.
 */
using System.Net;

#pragma warning disable 1591 // Désactiver : missing XML comment

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IITCSmtpClientCredentials
    {
        string Password { get; }
        string UserName { get; }
        ICredentialsByHost Credentials { get; }
    }

}

#pragma warning restore 1591
