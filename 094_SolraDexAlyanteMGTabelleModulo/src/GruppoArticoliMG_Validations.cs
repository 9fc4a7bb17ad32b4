/*
 * Empty type with only a parameterless constructor; it defines no rules.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class GruppoArticoliMG_Validations
	{
		public GruppoArticoliMG_Validations()
		{
		}
	}
}
