// Written from the callers in this part (the original file is missing): the configured
// e-mails and SMTP clients, by key.
namespace Ox.Framework.Sys.Network.EMail
{
    public interface IITCEMailElementCollection
    {
        int Count { get; }
        IITCEMailElement GetElementByKey(string key);
    }

    public interface IITCManagerSmtpElementollection
    {
        int Count { get; }
        IITCManagerSmtpElement GetElementByKey(string key);
    }
}
