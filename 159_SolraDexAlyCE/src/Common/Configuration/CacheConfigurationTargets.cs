/*
 * Cache configuration targets; Descriptors is an alias of Descriptor, both 1.
 */
namespace SolraDex.AlyCE.Common.Configuration
{
  public enum CacheConfigurationTargets
  {
    Descriptor = 1,
    Entity = 2,
    EntityViewModel = 3,
    EntityBuilder = 4,
    Setting = 5,
    Descriptors = Descriptor,
    Client = 6
  }
}
