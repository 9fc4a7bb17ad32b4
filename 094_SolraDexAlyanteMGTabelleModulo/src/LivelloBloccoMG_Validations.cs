/*
 * Holds no validation logic, only a single empty constructor.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class LivelloBloccoMG_Validations
	{
		public LivelloBloccoMG_Validations()
		{
		}
	}
}
