/*
 * Reads single entities by business name for IEntityCache callers. Each call resolves the name to
 * a business object through a new BizFactory. The key is then read plainly, by deserialization
 * name or by deserialization level. Nothing is stored between calls.
 */
namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Used where are not specific types are supported in General Terminologies
    /// </summary>
    public class EntityCache : IEntityCache
    {
        #region Private Methods

        /// <summary>
        /// A null biz returns null without reading; a null or whitespace deserializationName falls
        /// back to the plain Read(key).
        /// </summary>
        private static BaseEntity Get(IBiz biz, BaseKey key, string deserializationName)
        {
            BaseEntity entity = null;
            if (biz != null)
            {
                if (!String.IsNullOrWhiteSpace(deserializationName))
                {
                    entity = biz.Read(key, deserializationName);
                }
                else
                {
                    entity = biz.Read(key);
                }
            }

            return entity;
        }
        
        BaseEntity IEntityCache.GetByDlevel(string businessName, BaseKey key, string deserializationLevel)
        {
            return GetByDlevel(businessName, key, deserializationLevel);
        }

        BaseEntity IEntityCache.Get(string businessName, BaseKey key, string deserializationName)
        {
            return Get(businessName, key, deserializationName);
        }

        private static BaseEntity Get(string businessName, BaseKey key, string deserializationName)
        {
            var aliceFactory = new BizFactory();          
            // CreateBiz throws AlyCEException when no descriptor matches the name. It returns null
            // when the created object is not an IBiz, and that yields a null entity.
            var biz = aliceFactory.CreateBiz(businessName);

            return Get(biz, key, deserializationName);
        }

        private static BaseEntity GetByDlevel(IBiz biz, BaseKey key, string deserializationLevel)
        {
            BaseEntity entity = null;
            if (biz != null)
            {
                // The level is checked only when a biz exists, so a null biz returns null even
                // with an empty level.
                if (string.IsNullOrWhiteSpace(deserializationLevel))
                {
                    throw new ArgumentNullException("deserializationLevel");
                }

                //NOTA: non tutti i biz implementano readbydesriaizaciondlevel()
                entity = biz.ReadByDeserializationLevel(key, deserializationLevel);
            }

            return entity;
        }

        private static BaseEntity GetByDlevel(string businessName, BaseKey key, string deserializationLevel)
        {
            var aliceFactory = new BizFactory();
            var biz = aliceFactory.CreateBiz(businessName);

            return GetByDlevel(biz, key, deserializationLevel);
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Recupera un oggetto entity specificando direttamente il business
        /// </summary>
        /// <param name="businessName">Nome del business</param>
        /// <param name="key">Chiave</param>
        /// <returns>Entity letta</returns>
        public static BaseEntity Get(string businessName, BaseKey key)
        {
            // Passing null as the deserialization name selects the plain Read(key) path.
            return Get(businessName, key, null);
        }
        #endregion

    }
}
