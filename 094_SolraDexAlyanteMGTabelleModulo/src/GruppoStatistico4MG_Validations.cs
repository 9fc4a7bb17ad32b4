/*
 * Empty type; the constructor does nothing and no rules exist.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class GruppoStatistico4MG_Validations
	{
		public GruppoStatistico4MG_Validations()
		{
		}
	}
}
