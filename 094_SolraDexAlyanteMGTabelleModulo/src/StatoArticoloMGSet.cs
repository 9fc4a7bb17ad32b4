/*
 * Data-contract collection of StatoArticoloMG entities, built empty, from a list or around a
 * BaseEntity owner; it has no AttachEntity override, so this class sets no Parent on items.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
  [DataContract]
  public class StatoArticoloMGSet : EntityCollection<StatoArticoloMG>
  {

    public StatoArticoloMGSet()
    { }
    public StatoArticoloMGSet(System.Collections.Generic.List<StatoArticoloMG> list)
      : base(list)
    { }
    public StatoArticoloMGSet(BaseEntity entity)
      : base(entity)
    { }


    #region Methods

    #endregion

  }
}
