/*
 * Declares no validation rules, only a parameterless constructor with an empty body.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class GruppoStatistico3MG_Validations
	{
		public GruppoStatistico3MG_Validations()
		{
		}
	}
}
