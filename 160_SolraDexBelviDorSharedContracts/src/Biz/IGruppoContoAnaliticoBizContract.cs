/*
 * Declares reading of an analytic account group's configuration by its account code.
 */
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
	public interface IGruppoContoAnaliticoBizContract
	{
		IGruppoContoAnaliticoContract Read(decimal codiceConto);
	}
}
