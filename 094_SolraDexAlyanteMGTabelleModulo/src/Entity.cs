/*
 * Declares four empty classes named after entities of the module; with no members, they add no
 * validation rules or behavior.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Resources;

namespace SolraDex.Alyante.MG_TabelleModulo
{	
	public class CliForScaglioniPagamentoMG_Validations
	{
	}

	



	public class ClienteFornitoreMG_Validations
	{
	}

	



	public class ConfezioneMG_Validations
	{
	}
	



	public class ConfigVarianteMG_Validations
	{
	}


}
