/*
 * Empty metadata class referenced by CliForNotaMG; it adds no validation rules.
 */
#region Using

using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;
using System.ComponentModel.DataAnnotations;


#endregion

namespace SolraDex.Alyante.MG_TabelleModulo
{
  public class CliForNotaMG_Validations
  {
  }
}
