/*
 * Data-contract collection of SubCodiceArticoloMG entities, built empty, from a list or around an
 * owner; items it attaches get the owning ConfigArticoloMG as their Parent.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract]
  public class SubCodiceArticoloMGSet : EntityCollection<SubCodiceArticoloMG>
  {

    public SubCodiceArticoloMGSet()
    { }
    public SubCodiceArticoloMGSet(System.Collections.Generic.List<SubCodiceArticoloMG> list)
      : base(list)
    { }
    public SubCodiceArticoloMGSet(ConfigArticoloMG entity)
      : base(entity)
    {}
    public SubCodiceArticoloMGSet(BaseEntity entity)
      : base(entity)
    { }

    protected sealed override void AttachEntity(SubCodiceArticoloMG item)
    {
      // ParentEntity is read through the IEntityCollection interface; a null owner, or an owner
      // that is not a ConfigArticoloMG, leaves the item's Parent unchanged.
      var d = ((IEntityCollection)this).ParentEntity as ConfigArticoloMG;
      if (d != null)
      {
        item.Parent = d;
      }
    }

    #region Methods

    #endregion

  }
}
