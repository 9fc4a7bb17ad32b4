/*
 * Declares a validation class whose only member is a parameterless constructor.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class CliForDatiAccompagnamentoMG_Validations
	{
		public CliForDatiAccompagnamentoMG_Validations() :
			base()
		{
		}
	}
}
