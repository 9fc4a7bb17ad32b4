/*
 * Adds a name to an SMTP client configuration.
 */
using System.Net.Mail;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IITCManagerSmtpElement:IITCManagerSmtpClient, IITCSyncClasse
    {
        string Name { get; }

    }
}
