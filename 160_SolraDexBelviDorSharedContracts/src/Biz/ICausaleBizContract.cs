/*
 * Declares a lookup of account-control flags for a causale code and a sign.
 */
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
	public interface ICausaleBizContract
	{
		IControlloContoContract ReadControlloConto(string codCausale, decimal segno);
	}
}
