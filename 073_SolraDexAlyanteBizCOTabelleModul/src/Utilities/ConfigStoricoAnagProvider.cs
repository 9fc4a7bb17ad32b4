using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Cache;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Biz;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities
{
    /// <summary>
    /// Provider per i check delle Biz che gestiscono la cache per recuperare in maniera efficiente
    /// le proprietà di anagrafica e indirizzo per tenere traccia delle modifiche e storicizzare
    /// quelle configurate tramite gli stessi check di maniera efficiente e centralizzata.
    /// </summary>
    public class ConfigStoricoAnagProvider
    {
        /// <summary>
        /// Volatile so that a thread reading the field outside the lock never sees a reference to a
        /// partly built instance.
        /// </summary>
        private static volatile ConfigStoricoAnagProvider instance;
        private static readonly object syncRoot = new object();
        private ICache<HashSet<string>> cacheAnag;
        private ICache<HashSet<string>> cacheIndirizzo;
        private const string cacheNameAnag = "ANAGSTOCACHE";
        private const string cacheNameIndi = "INDISTOCACHE";
        private ConfigStoricoAnagProvider() { }

        /// <summary>
        /// L'istanza
        /// </summary>
        public static ConfigStoricoAnagProvider Instance
        {
            get
            {
                // Double-checked locking: the outer test avoids taking the lock on every call, the
                // inner one stops two threads that both saw null from creating two instances.
                if (instance == null)
                {
                    lock (syncRoot)
                    {
                        if (instance == null)
                            instance = new ConfigStoricoAnagProvider();
                    }
                }

                return instance;
            }
        }

        /// <summary>
        /// Restituisce una collection con le property name di anagrafica da targettizzare per storicizzazione
        /// </summary>
        /// <returns>Collection con le property name di anagrafica da targettizzare per storicizzazione</returns>
        public IEnumerable<string> GetAnagCheckPropertyNames()
        {
            HashSet<string> anagPropertyNames, indirizzoPropertyNames;
            CheckInitialized(out anagPropertyNames, out indirizzoPropertyNames);
            return anagPropertyNames;
        }

        /// <summary>
        /// Restituisce una collection con le property name di indirizzo da targettizzare per storicizzazione
        /// </summary>
        /// <returns>Collection con le property name di indirizzo da targettizzare per storicizzazione</returns>        
        public IEnumerable<string> GetIndirizzoCheckPropertyNames()
        {
            HashSet<string> anagPropertyNames, indirizzoPropertyNames;
            CheckInitialized(out anagPropertyNames, out indirizzoPropertyNames);
            return indirizzoPropertyNames;
        }

        /// <summary>
        /// Per verificare se una proprietà della BO passata è da targettizzare per storicizzazione
        /// </summary>
        /// <param name="entityName">entityName</param>
        /// <param name="propertyName">propertyName</param>
        /// <returns>True se la proprietà va targettizzata per storicizzazione</returns>
        public bool IsPropertyToCheck(string entityName, string propertyName)
        {
            HashSet<string> anagPropertyNames, indirizzoPropertyNames;
            CheckInitialized(out anagPropertyNames, out indirizzoPropertyNames);
            // Only the general registry and address entities have configured properties; any other
            // entity name yields false without looking at the sets.
            switch (entityName)
            {
                case AnagraficaGeneraleCO.ElementName:
                    return anagPropertyNames.Contains(propertyName);
                case IndirizzoCO.ElementName:
                    return indirizzoPropertyNames.Contains(propertyName);
                default:
                    return false;
            }
        }

        /// <summary>
        /// Check per istanziare le property da targettizzare per storicizzazione
        /// </summary>
        /// <param name="anagProps">Out</param>
        /// <param name="indiProps">Out</param>
        private void CheckInitialized(out HashSet<string> anagProps, out HashSet<string> indiProps)
        {
            // Each cache is created on first use and rebuilt when its entry is missing, for
            // example after it has been evicted.
            if (cacheAnag == null)
            {
                InitializeCacheAnagForConfigStoricoAnag();
            }

            anagProps = cacheAnag.Get(cacheNameAnag);

            // After a rebuild the set is read again; when still no entry exists an empty set is
            // returned, so a caller can use the set directly, as IsPropertyToCheck does.
            if (anagProps == null)
            {
                InitializeCacheAnagForConfigStoricoAnag();
                anagProps = cacheAnag.Get(cacheNameAnag) ?? new HashSet<string>();
            }

            if (cacheIndirizzo == null)
            {
                InitializeCacheIndirForConfigStoricoAnag();
            }

            indiProps = cacheIndirizzo.Get(cacheNameIndi);

            if (indiProps == null)
            {
                InitializeCacheIndirForConfigStoricoAnag();
                indiProps = cacheIndirizzo.Get(cacheNameIndi) ?? new HashSet<string>();
            }
        }

        /// <summary>
        /// Builds the set of registry property names whose changes are historicised, by mapping
        /// each configured database column to the property bound to it.
        /// </summary>
        private void InitializeCacheAnagForConfigStoricoAnag()
        {
            cacheAnag = CacheFactory.Create<HashSet<string>>(cacheNameAnag, CacheConfigurationTargets.Client);

            var bizFactory = new BizFactory();

            IConfigStoricoCOBiz bizCache = bizFactory.CreateBiz<IConfigStoricoCOBiz>();
            var configStoricoAnag = bizCache.GetAllConfigs();
            var listToCheck = configStoricoAnag as IList<ConfigStoricoCO> ?? configStoricoAnag.ToList();

            // With no configuration rows nothing is added, so the cache stays empty and every
            // later call rebuilds it.
            if (!listToCheck.Any()) return;

            var entityDescr =
                    FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(
                        AnagraficaGeneraleCO.ElementName);

            // Tramite descrittori l'HNOMECAMPO che è il databaseName lo devo legare al fieldname del property descriptor
            var anagCachePropertyNames = new HashSet<string>();
            // Rows whose column maps to no property are skipped; the HashSet makes duplicate
            // columns count once.
            foreach (var element in listToCheck)
            {
                if (entityDescr == null)
                    continue;
                var propertyDescriptor =
                    entityDescr.Properties.FirstOrDefault(prop => prop.PropertyDBMapDescriptor != null &&
                                                                  prop.PropertyDBMapDescriptor.FieldName == element.CG1HNOMECAMPO);
                if (propertyDescriptor != null)
                    anagCachePropertyNames.Add(propertyDescriptor.PropertyName);
            }

            cacheAnag.Add(cacheNameAnag, anagCachePropertyNames);
        }

        /// <summary>
        /// Same as the registry build but for the address entity, looked up as a child of the root
        /// descriptor.
        /// </summary>
        private void InitializeCacheIndirForConfigStoricoAnag()
        {
            cacheIndirizzo = CacheFactory.Create<HashSet<string>>(cacheNameIndi, CacheConfigurationTargets.Client);

            var bizFactory = new BizFactory();

            IConfigStoricoCOBiz bizCache = bizFactory.CreateBiz<IConfigStoricoCOBiz>();
            var configStoricoAnag = bizCache.GetAllConfigs();
            var listToCheck = configStoricoAnag as IList<ConfigStoricoCO> ?? configStoricoAnag.ToList();

            if (!listToCheck.Any()) return;

            var entityDescr =
                    FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(
                        IndirizzoCO.ElementName);

            // Tramite descrittori devo sapere quale database name(cg1_hnomecampo) corrisponde alla proprietà di indirizzo passata
            IEntityDescriptor childEntityDescr = null;
            // Without a child descriptor every row is skipped and an empty set is cached.
            if (entityDescr != null)
                childEntityDescr = entityDescr.FindChildEntityDescriptor(IndirizzoCO.ElementName);

            var indirCachePropertyNames = new HashSet<string>();
            foreach (var element in listToCheck)
            {
                if (childEntityDescr == null)
                    continue;
                var propertyDescriptor =
                    childEntityDescr.Properties.FirstOrDefault(prop => prop.PropertyDBMapDescriptor != null &&
                                                                  prop.PropertyDBMapDescriptor.FieldName == element.CG1HNOMECAMPO);
                if (propertyDescriptor != null)
                    indirCachePropertyNames.Add(propertyDescriptor.PropertyName);
            }

            cacheIndirizzo.Add(cacheNameIndi, indirCachePropertyNames);
        }
    }
}
