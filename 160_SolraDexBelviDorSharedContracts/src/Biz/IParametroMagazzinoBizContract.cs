using SolraDex.BelviDor.Shared.Contracts.DomainModel;

namespace SolraDex.BelviDor.Shared.Contracts.Biz
{
	public interface IParametroMagazzinoBizContract
	{
		/// <summary>
		/// Returns the warehouse parameters of the current company.
		/// </summary>
		IParametroMagazzinoContract GetParametriMagazzino();
	}
}
