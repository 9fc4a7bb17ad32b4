/*
 * Form descriptor tied to an entity descriptor; it restates the enumeration of control descriptors
 * that it already inherits from IFormDescriptor.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.MetaData.Descriptors;
  using SolraDex.AlyCE.UI.Common.Components;
  using SolraDex.AlyCE.UI.Common.Layouts;

  public interface IEntityFormDescriptor : IFormDescriptor, IEnumerable<ControlDescriptor>
  {
    IEntityDescriptor EntityDescriptor { get; }
  } 
}
