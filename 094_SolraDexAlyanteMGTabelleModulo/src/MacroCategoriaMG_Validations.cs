/*
 * Groups business-rule, property-rule and access-control regions for MacroCategoriaMG, all of them
 * empty, so the class defines no rules and only has a parameterless constructor.
 */
using Microsoft.Practices.Unity;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.MetaData;
using SolraDex.Alyante.CO_Extendibility.Domains;
using SolraDex.AlyCE.Services;


namespace SolraDex.Alyante.MG_TabelleModulo
{
  public class MacroCategoriaMG_Validations
  {

    public MacroCategoriaMG_Validations()
    {
    }


    #region SetBusinessRules

    #endregion	

    #region SetOnPropertyBusinessRules

    #endregion	

    #region Access control handlers

    #endregion

  }
}
