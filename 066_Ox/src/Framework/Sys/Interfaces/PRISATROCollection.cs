using System;

namespace Ox.Framework.Sys.Interfaces
{
    /// <summary>
    /// Exposes the lock object and synchronized flag in the same shape as ICollection, so callers
    /// can lock on SyncRoot before touching shared state.
    /// </summary>
    public interface IITCSyncClasse
    {
        object SyncRoot { get; }
        bool IsSynchronized { get; }
    }

    /// <summary>
    /// Mirrors the NameValueCollection API, so a key can hold several values and both the key and
    /// the value may be null.
    /// </summary>
    public interface IITCNameValueCollection : IITCNameObjectCollectionBase
    {
        #region IITCNameValueCollection Members

        /// <summary>
        /// Adds an entry with the specified name and value to the System.Collections.Specialized.NameValueCollection.
        /// </summary>
        /// <param name="name">The System.String key of the entry to add. The key can be null.</param>
        /// <param name="value">The System.String value of the entry to add. The value can be null.</param>
        void Add(string name, string value);

        /// <summary>
        /// Sets the value of an entry in the System.Collections.Specialized.NameValueCollection.
        /// </summary>
        /// <param name="name">The System.String key of the entry to set. The key can be null.</param>
        /// <param name="value">The System.String value of the entry to add. The value can be null.</param>
        void Set(string name, string value);

        /// <summary>
        /// Gets the System.String value for the specified key in the System.Collections.Specialized.NameValueCollection.
        /// </summary>
        /// <param name="name">The System.String key of the entry that contains the values to get.</param>
        string Get(string name);

        /// <summary>
        /// Gets the System.String array of values for the specified key in the System.Collections.Specialized.NameValueCollection.
        /// </summary>
        /// <param name="name">The System.String key of the entry that contains the values to get.</param>
        /// <returns>A System.String array that contains the values for the specified key from the System.Collections.Specialized.NameValueCollection,
        /// if the specified key is found; otherwise, null.</returns>
        string[] GetValues(string name);

        /// <summary>
        /// Gets all the keys in the System.Collections.Specialized.NameValueCollection.
        /// </summary>
        string[] AllKeys { get; }
        #endregion

    }
}
