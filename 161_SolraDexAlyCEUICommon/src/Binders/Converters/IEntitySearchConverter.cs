/*
 * Value converter that also turns a key element and a culture into a search request, which it can
 * then validate, test for existence or decode into an entity.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
  using System.Windows.Data;
  using System.Globalization;
  using SolraDex.AlyCE.Common;
  using SolraDex.AlyCE.DomainModel;
  using SolraDex.AlyCE.UI.Common.Components;

  public interface IEntitySearchConverter : IValueConverter
  {
    SimpleSearchRequestInfo CreateSearch(object keyElement, CultureInfo culture);
    bool IsValid(SimpleSearchRequestInfo search);
    bool Exists(SimpleSearchRequestInfo search);
    BaseEntity Decode(SimpleSearchRequestInfo search);
  }
}
