/*
 * An empty class with one parameterless constructor and no rules.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class MarcaMG_Validations
	{
		public MarcaMG_Validations()
		{
		}
	}
}
