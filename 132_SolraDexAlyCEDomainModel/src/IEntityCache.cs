/*
 * Looks up a cached entity by business name, key and deserialization level.
 */
namespace SolraDex.AlyCE.DomainModel
{
	public interface IEntityCache
	{
		BaseEntity GetByDlevel(string businessName, BaseKey key, string deserializationLevel);

		BaseEntity Get(string businessName, BaseKey key, string deserializationName);

	}
}
