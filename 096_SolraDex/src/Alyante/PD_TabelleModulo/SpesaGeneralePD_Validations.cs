/*
 * Declares SpesaGeneralePD_Validations, which holds only a public parameterless constructor with
 * an empty body.
 */
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class SpesaGeneralePD_Validations
    {
		  public SpesaGeneralePD_Validations() {
      }
   }

}
