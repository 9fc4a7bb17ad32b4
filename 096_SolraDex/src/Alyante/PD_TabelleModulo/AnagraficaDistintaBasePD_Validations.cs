using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.DomainModel;
using CI = SolraDex.Alyante.CI_TabelleModulo;

namespace SolraDex.Alyante.PD_TabelleModulo
{
	/// <summary>
	/// Validazioni della entity AnagraficaDistintaBasePD
	/// </summary>
	public class AnagraficaDistintaBasePD_Validations
	{
	}
}
