/*
 * Keyed store for values that are set as objects and read back as a requested type.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    public interface IPropertyBag
    {
        void SetProperty(string key, object value);
        T GetProperty<T>(string key);
    }
}
