/*
 * No rules are declared; the type has just an empty constructor.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class GruppoStatistico1MG_Validations
	{
		public GruppoStatistico1MG_Validations()
		{
		}
	}
}
