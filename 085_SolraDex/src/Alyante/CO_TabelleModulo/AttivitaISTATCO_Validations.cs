/*
 * Declares AttivitaISTATCO_Validations, a class holding only an empty public constructor.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.DomainModel.Validation;
namespace SolraDex.Alyante.CO_TabelleModulo
{
	public class AttivitaISTATCO_Validations
	{
		public AttivitaISTATCO_Validations()
		{
		}
	}
}
