/*
 * Declares a parameterless business call that returns the warehouse parameters.
 */
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Biz
{
	public interface IParametroMagazzinoBizContract
	{
		IParametroMagazzinoContract GetParametriMagazzino();
	}
}
