/*
 * Describes an SMTP server connection: host, port, explicit or default credentials, a persistence
 * flag and an SmtpClient instance, with a sync root for shared use.
 */
using System.Net.Mail;
using Ox.Framework.Sys.Interfaces;

#pragma warning disable 1591 // Désactiver : missing XML comment

namespace Ox.Framework.Sys.Network.EMail
{
	public interface IITCManagerSmtpClient : IITCSyncClasse
	{
		string Host { get; }
		int Port { get; }
		bool IsPersistant { get; }
		bool UseDefaultCredentials { get; }
		IITCSmtpClientCredentials Credentials { get; }
		SmtpClient Client { get; }
	}
}
#pragma warning restore 1591 // Réinitialiser : missing XML comment
