/*
 * Keeps query results in an in-memory list, keyed by entity name and parameter dictionary, and
 * returns a result only if SetCachedEntities stored it earlier.
 */
namespace SolraDex.AlyCE.Dal 
{
    using System;
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;

    public class QueryEntitiesCache
    {
        private readonly List<CachedInfo> _entities = new List<CachedInfo>();

        public object GetCachedEntities(string entityName, Dictionary<string, object> nameValueParameters)
        {
            CachedInfo cachedDescriptor = new CachedInfo(entityName, nameValueParameters, null);
            // A hit depends on how CachedInfo's Equals compares this null-list probe with stored
            // entries; no match returns null.
            int index = _entities.IndexOf(cachedDescriptor);

            if (index != -1)
            {
                CachedInfo cachedList = _entities[index];
                return cachedList.EntityList;
            }
            else
                return null;
        }

        public void SetCachedEntities(string entityName, Dictionary<string, object> nameValueParameters, object cachedEntities)
        {
            CachedInfo descriptor = new CachedInfo(entityName, nameValueParameters, cachedEntities);
            // Appends without replacing, so for equal entries IndexOf keeps returning the first.
            _entities.Add(descriptor);
        }
    }
}
