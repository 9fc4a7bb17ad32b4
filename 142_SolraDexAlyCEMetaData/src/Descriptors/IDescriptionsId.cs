/*
 * The thesaurus ids behind the three texts of IDescriptions, each nullable, plus a default
 * description; IThesaurusProvider takes it to resolve the texts.
 */
using System;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDescriptionsId {
    Nullable<long> ShortDescriptionId { get; }
    Nullable<long> DescriptionId { get; }
    Nullable<long> InfoLineId { get; }

    string DefaultDescription { get; }
  }
}
