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
        Delete = 3
    }
}
