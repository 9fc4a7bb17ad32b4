namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// Holds no rules; CliForSaltoPagamentoMG gets no extra checks from it.
	/// </summary>
	public class CliForSaltoPagamentoMG_Validations
	{
	}
}
