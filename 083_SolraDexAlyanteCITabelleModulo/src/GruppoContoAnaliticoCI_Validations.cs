/*
 * Holds no validation logic yet: its only member is a parameterless constructor with an empty
 * body.
 */
using SolraDex.AlyCE.DomainModel;
using DMO = SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.CI_TabelleModulo
{
  public class GruppoContoAnaliticoCI_Validations
  {
    public GruppoContoAnaliticoCI_Validations()
    {
    }
  }
}
