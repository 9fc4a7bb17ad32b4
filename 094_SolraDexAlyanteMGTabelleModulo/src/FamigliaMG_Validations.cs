/*
 * Holds no validation rules; its sole member is an empty constructor.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class FamigliaMG_Validations
	{
		public FamigliaMG_Validations()
		{
		}
	}
}
