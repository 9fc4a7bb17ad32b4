/*
 * Removes a configuration from a set by id, returning a bool.
 */
namespace SolraDex.AlyCE.Common.Configuration
{
  public interface IAppConfigInfoSetEditor
  {
    bool RemoveConfiguration(string configInfoId);
  }
}
