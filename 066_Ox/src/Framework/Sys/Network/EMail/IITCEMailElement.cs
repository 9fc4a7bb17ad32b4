/*
 * Gives an e-mail definition a name on top of its sender, recipients, subject and settings.
 */
using System.Net.Mail;
using Ox.Framework.Sys.Config;

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IITCEMailElement: IITCManagerEmailElement
    {
        string Name { get; }
    }
}
