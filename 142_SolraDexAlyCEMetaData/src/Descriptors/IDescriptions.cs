/*
 * Holds the three texts of an item, short description, description and info line, as returned by
 * IThesaurusProvider.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDescriptions {
    string ShortDescription { get; set; }
    string Description { get; set; }
    string InfoLine { get; set; }
  }
}
