/*
 * A stored query: a Guid id, a description, the query as XML text and a byte customization level.
 */
using System;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IQueryDescriptorItemDescriptor {
    Guid Id { get; set; }
    string Description { get; set; }
    string Xml { get; set; }
    byte CustomizationLevel { get; set; }
  }
}
