/*
 * Data-contract collection of SottoCategoriaMG entities, built empty, from a list or around an
 * owner; items it attaches get the owning CategoriaMG as their Parent.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract]
  public class SottoCategoriaMGSet : EntityCollection<SottoCategoriaMG>
  {

    public SottoCategoriaMGSet()
    { }
    public SottoCategoriaMGSet(System.Collections.Generic.List<SottoCategoriaMG> list)
      : base(list)
    { }
    public SottoCategoriaMGSet(CategoriaMG entity)
      : base(entity)
    {}
    public SottoCategoriaMGSet(BaseEntity entity)
      : base(entity)
    { }

    protected sealed override void AttachEntity(SottoCategoriaMG item)
    {
      // ParentEntity is read through the interface; a null owner, or an owner of another type,
      // leaves the item's Parent unchanged.
      var d = ((IEntityCollection)this).ParentEntity as CategoriaMG;
      if (d != null)
      {
        item.Parent = d;
      }
    }

    #region Methods

    #endregion

  }
}
