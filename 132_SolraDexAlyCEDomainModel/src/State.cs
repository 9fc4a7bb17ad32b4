namespace SolraDex.AlyCE.DomainModel
{
    using System.Runtime.Serialization;

    /// <summary>
    /// Specifica gli stati dell'entità di Business.
    /// </summary>
    [DataContract]
    public enum State
    {
        /// <summary>
        /// Stato: invariato.
        /// </summary>
        [EnumMember]
        Unchanged = 0,

        /// <summary>
        /// Stato: aggiunto.
        /// </summary>
        [EnumMember]
        Added = 1,

        /// <summary>
        /// Stato: modificato.
        /// </summary>
        [EnumMember]
        Modified = 2,

        /// <summary>
        /// Stato: rimosso.
        /// </summary>
        [EnumMember]
        Delete = 3,

        /// <summary>
        /// Stato: nessuna entità (chi presenta l'entità non ne ha una).
        /// </summary>
        [EnumMember]
        Clear = 4,

        /// <summary>
        /// Stato: persistente, sotto controllo di chi la presenta.
        /// </summary>
        [EnumMember]
        PersistentControlled = 5,

        // The same states under the names that the business, data and presentation layers use.
        New = Added,
        Inserted = Added,
        Changed = Modified,
        Dirty = Modified,
        ToUpdate = Modified,
        Deleted = Delete,
        Removed = Delete,
        Valid = Unchanged,
        Original = Unchanged
    }
}
