/*
 * Holds action names as compile-time string constants. Each value matches its own field name
 * exactly, so callers can share one spelling instead of repeating literals.
 */
namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    public static class CommonActions
    {
        public const string Get = "Get";
        public const string Put = "Put";
        public const string Post = "Post";
        public const string Delete = "Delete";
        public const string Search = "Search";
        public const string SearchIds = "SearchIds";
        public const string CreateOrUpdate = "CreateOrUpdate";
        /// <summary>
        /// The ExternalReference names below pair Get, Search, Delete, Map and Unmap with Mapped
        /// and NotMapped variants, and each value still matches its field name.
        /// </summary>
        public const string DeleteByExternalReference = "DeleteByExternalReference";
        public const string GetByExternalReference = "GetByExternalReference";
        public const string SearchIdsByExternalReference = "SearchIdsByExternalReference";
        public const string GetBoDeleteModes = "GetBoDeleteModes";
        /// <summary>
        /// Being const, these strings are copied into calling assemblies at compile time, so
        /// changing a value needs every caller to be rebuilt.
        /// </summary>
        public const string GetIdsMappedByExternalReference = "GetIdsMappedByExternalReference";
        public const string GetItemsMappedByExternalReference = "GetItemsMappedByExternalReference";
        public const string GetIdsNotMappedByExternalReference = "GetIdsNotMappedByExternalReference";
        public const string GetItemsNotMappedByExternalReference = "GetItemsNotMappedByExternalReference";
        public const string MapByExternalReference = "MapByExternalReference";
        public const string UnmapByExternalReference = "UnmapByExternalReference";
    }
}
