/*
 * Holds no validation rules; only a parameterless constructor is declared.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	public class ValutaCO_Validations
	{
	    public ValutaCO_Validations() {}
	}
}
