/*
 * Looks up the description of a field, or of a field's value, by name.
 */
namespace SolraDex.AlyCE.Common
{
  public interface IGetDescription
  {
    string GetDescriptionByFieldName(string fieldName);

    string GetValueDescriptionByFieldName(string propertyName, object value);
  }
}
