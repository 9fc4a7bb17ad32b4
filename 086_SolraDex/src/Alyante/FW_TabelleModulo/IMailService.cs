using System;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Service which gives a user ability to send mails.<br />
	/// </summary>
	public interface IMailService : SolraDex.AlyCE.Biz.IServiceActivation, System.IDisposable
	{
		/// <summary>
		/// Initializes this instance.
		/// </summary>
		void Initialize();

		/// <summary>
		/// On failure the reason comes back through errorNumber and errorDescription, not an
		/// exception.
		/// </summary>
		bool InviaMailSMTP(MailParams @params, out string errorNumber,
			out string errorDescription);
	}
}
