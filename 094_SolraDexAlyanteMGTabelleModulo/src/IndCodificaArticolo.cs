using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// How an article code is assigned (ConfigArticoloMG.IndCodifica, which is read as a
	/// TrattamentoConfigurazione): typed by the user or counted automatically.
	/// </summary>
	public enum IndCodificaArticolo
	{
		Manuale = TrattamentoConfigurazione.Nessuno,
		Automatica = TrattamentoConfigurazione.ContatoreAutomatico,
	}
}
