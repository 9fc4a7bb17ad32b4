/*
 * A rule-free type whose single member is an empty constructor.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class GruppoStatistico2MG_Validations
	{
		public GruppoStatistico2MG_Validations()
		{
		}
	}
}
