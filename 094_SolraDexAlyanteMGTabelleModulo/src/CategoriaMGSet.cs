/*
 * Data-contract collection of CategoriaMG entities, built empty, from a list or around an owner;
 * items it attaches get the owning MacroCategoriaMG as their Parent.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract]
  public class CategoriaMGSet : EntityCollection<CategoriaMG>
  {

    public CategoriaMGSet()
    { }
    public CategoriaMGSet(System.Collections.Generic.List<CategoriaMG> list)
      : base(list)
    { }
    public CategoriaMGSet(MacroCategoriaMG entity)
      : base(entity)
    {}
    public CategoriaMGSet(BaseEntity entity)
      : base(entity)
    { }

    protected sealed override void AttachEntity(CategoriaMG item)
    {
      // A null owner, or an owner of another type, leaves the item's Parent unchanged.
      var d = ((IEntityCollection)this).ParentEntity as MacroCategoriaMG;
      if (d != null)
      {
        item.Parent = d;
      }
    }

    #region Methods

    #endregion

  }
}
