/*
 * Carries no rules; only an empty parameterless constructor is declared.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class ImballoMG_Validations
	{
		public ImballoMG_Validations()
		{
		}
	}
}
