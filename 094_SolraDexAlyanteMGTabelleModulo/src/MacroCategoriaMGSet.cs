/*
 * Data-contract collection of MacroCategoriaMG entities, built empty, from a list or around a
 * BaseEntity owner; it has no AttachEntity override, so this class sets no Parent on items.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract]
  public class MacroCategoriaMGSet : EntityCollection<MacroCategoriaMG>
  {

    public MacroCategoriaMGSet()
    { }
    public MacroCategoriaMGSet(System.Collections.Generic.List<MacroCategoriaMG> list)
      : base(list)
    { }
    public MacroCategoriaMGSet(BaseEntity entity)
      : base(entity)
    { }


    #region Methods

    #endregion

  }
}
