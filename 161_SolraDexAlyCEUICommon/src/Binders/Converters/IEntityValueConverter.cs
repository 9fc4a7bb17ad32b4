/*
 * Value converter that builds a key from a key element and a culture, then tests that key for
 * existence or decodes it into an entity.
 */
namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
  using System.Windows.Data;
  using System.Globalization;
  using SolraDex.AlyCE.DomainModel;
  using SolraDex.AlyCE.UI.Common.Components;

  public interface IEntityValueConverter : IValueConverter
  {
    BaseKey CreateKey(object keyElement, CultureInfo culture);
    bool Exists(BaseKey key);
    BaseEntity Decode(BaseKey key);
  }
}
