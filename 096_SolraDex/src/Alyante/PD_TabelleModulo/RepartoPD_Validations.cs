/*
 * Declares RepartoPD_Validations, whose sole member is a public parameterless constructor with no
 * body.
 */
using SolraDex.AlyCE.DomainModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.Services;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class RepartoPD_Validations
    {
		  public RepartoPD_Validations() {
      }
   }

}
