/*
 * Declares a data-contract collection type for DescrizioneLinguaCI entities on top of
 * EntityCollection. It adds no members of its own beyond three constructors, each of which
 * forwards its argument straight to the base.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.DomainModel;
using DMO = SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.CI_TabelleModulo
{
  [DataContract()]
  public class DescrizioneLinguaCISet : EntityCollection<DescrizioneLinguaCI>
  {
    public DescrizioneLinguaCISet() : base ()
    {
    }
    /// <summary>
    /// Hands the given list to the base constructor without changing it.
    /// </summary>
    public DescrizioneLinguaCISet(List<DescrizioneLinguaCI> list) : base(list)
    {
    }
    public DescrizioneLinguaCISet(BaseEntity entity) : base(entity)
    {
    }
  }
}
