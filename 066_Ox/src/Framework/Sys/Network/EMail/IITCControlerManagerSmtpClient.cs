/*
 * Resolves e-mail definitions and SMTP client managers by key, exposes the default client and its
 * configuration section, and checks whether a section, alone or together with an e-mail element,
 * is enabled.
 */
using System.Net.Mail;

#pragma warning disable 1591 // Désactiver : missing XML comment

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IITCControlerManagerSmtpClient 
    {
        IITCManagerSmtpClientSection ManagerSmtpClientSection { get; }
        bool IsEnabled(IITCManagerSmtpClientSection managerSMTP);
        bool IsEnabled(IITCManagerSmtpClientSection managerSMTP, IITCEMailElement eMailElement);
        IITCManagerSmtpClient DefaultSmtpClient { get; }
        IITCEMailElement EMailElementResolve(string key);
        IITCManagerSmtpClient ManagerEmailClientResolve(string key);
    }
}
