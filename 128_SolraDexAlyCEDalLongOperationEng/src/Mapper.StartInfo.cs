namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using AlyCE.LongOperationEngine;

    internal static partial class Mapper
    {
        /// <summary>
        /// Reads back a start configuration (output, print, query) that DTOtoEntity stored as
        /// DataContract XML of its own type.
        /// </summary>
        internal static T EntityToStartInfo<T>(string serializedData) where T : BaseStartInfo
        {
            return (T)DeserializeObject(typeof(T), serializedData);
        }
    }
}
