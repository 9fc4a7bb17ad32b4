/*
 * Groups the attachment, recipient, subject and body commands and sends a message built from those
 * four strings, returning the outcome as an IITCDefinitionError.
 */
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Network.HTTPTransport;

namespace Ox.Framework.Sys.Network.EMail
{
    public interface IMAPIProvider
    {
        IMAPICommand Attach { get;}
        IMAPICommand MailTo { get;}
        IMAPICommand Subject { get;}
        IMAPICommand Body { get;}
        IMAPICommand[] GetCommandId { get; }

        IITCDefinitionError SendTo(string mailto, string subject, string body, string attach);
    }
}
