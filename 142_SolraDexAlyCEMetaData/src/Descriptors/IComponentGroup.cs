/*
 * A named group that holds its components and creates new ones by name; the name and the component
 * collection reference are read-only.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentGroup {
    string GroupName { get; }
    string Description { get; set; }
    ICollection<IComponent> Components { get; }
    IComponent CreateComponent(string componentName);
  }
}
