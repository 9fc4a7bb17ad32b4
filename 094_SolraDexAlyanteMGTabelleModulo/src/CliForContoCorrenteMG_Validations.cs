/*
 * Declares only an empty parameterless constructor, so it adds no validation rules of its own.
 */
using SolraDex.AlyCE.Common.Validations;
using SolraDex.AlyCE.MetaData;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class CliForContoCorrenteMG_Validations
	{
		public CliForContoCorrenteMG_Validations()
		{
		}
	}
}
