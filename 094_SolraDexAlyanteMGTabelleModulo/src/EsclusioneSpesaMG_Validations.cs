/*
 * An empty type with only a parameterless constructor and no validation rules.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class EsclusioneSpesaMG_Validations
	{
		public EsclusioneSpesaMG_Validations()
		{
		}
	}
}
