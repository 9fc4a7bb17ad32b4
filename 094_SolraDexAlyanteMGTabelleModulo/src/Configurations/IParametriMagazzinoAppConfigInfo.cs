namespace SolraDex.Alyante.MG_TabelleModulo.Configurations
{
	using SolraDex.AlyCE.Shared.Contracts.Configurations;

	/// <summary>
	/// The session configuration "ParametriMagazzinoAppConfigInfo" that holds the warehouse
	/// parameters of the current company (implemented in SolraDex.Alyante.Biz.MG_TabelleModulo,
	/// loaded by the session provider).
	/// </summary>
	public interface IParametriMagazzinoAppConfigInfo : IParametriMagazzinoAppConfigInfoContract
	{
	}
}
