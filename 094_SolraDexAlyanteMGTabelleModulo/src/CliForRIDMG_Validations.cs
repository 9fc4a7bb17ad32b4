namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// Holds no rules; CliForRIDMG gets no extra checks from it.
	/// </summary>
	public class CliForRIDMG_Validations
	{
	}
}
