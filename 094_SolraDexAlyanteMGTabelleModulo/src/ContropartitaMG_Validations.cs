/*
 * Declares an empty class with no members, so it applies no checks.
 */
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	public class ContropartitaMG_Validations
	{
	}
}
