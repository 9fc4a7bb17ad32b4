/*
 * Per-session key/value store, held as an application configuration entry that exposes itself
 * through Storage. Init must run first because it creates the backing dictionary, and the keyed
 * members throw InvalidOperationException without it. A null or empty key throws
 * ArgumentNullException before that check. Add never overwrites, Set replaces a value, and Remove
 * returns the old value or null.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Shared.Cache;
using SolraDex.AlyCE.Shared.Contracts.Configurations;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Configurazione di app dello storage di sessione associato al MasterMind.
    /// </summary>
    internal class SessionStorageAppConfigInfo : AppConfigInfo, ISessionStorageAppConfigInfo, ISessionStorage
    {
        public const string ConfigInfoIdKey = "SessionStorageAppConfigInfo";

        public override string ConfigInfoId
        {
            get { return ConfigInfoIdKey; }
        }

        /// <summary>
        /// Each call swaps in a new empty dictionary, so calling Init again drops every stored
        /// value.
        /// </summary>
        override public void Init()
        {
            _dictionary = new Dictionary<string, object>();
        }

        public ISessionStorage Storage { get { return this; } }

        private void CheckInitialized()
        {
            if (_dictionary == null)
                throw new System.InvalidOperationException("SessionStorageAppConfigInfo not initialized");
        }

        #region ISessionStorage Members

        public bool ContainsKey(string key)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");

            CheckInitialized();

            return _dictionary.ContainsKey(key);
        }

        public object Get(string key)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");

            CheckInitialized();

            object value;
            if (_dictionary.TryGetValue(key, out value))
                return value;

            // A missing key and a key stored with a null value both return null; ContainsKey tells
            // them apart.
            return null;
        }

        public void Set(string key, object value)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");

            CheckInitialized();

            // Removing first lets the following Add succeed, since Add refuses keys already
            // present.
            if (ContainsKey(key))
                Remove(key);
            
            Add(key, value);
        }

        public bool Add(string key, object value)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");

            CheckInitialized();

            // A duplicate key is reported with false and leaves the existing value unchanged.
            if (ContainsKey(key))
                return false;

            _dictionary.Add(key, value);
            return true;
        }

        public object Remove(string key)
        {
            if (string.IsNullOrEmpty(key))
                throw new System.ArgumentNullException("key");

            CheckInitialized();

            // The value is read before removal so it can be returned; for a missing key this gives
            // null and the dictionary Remove changes nothing.
            var value = Get(key);
            _dictionary.Remove(key);
            return value;
        }

        public void RemoveAll()
        {
            _dictionary.Clear();
        }

        private IDictionary<string, object> _dictionary;

        public ICollection<object> Values
        {
            get { return _dictionary.Values; }
        }

        #endregion
    }
}
