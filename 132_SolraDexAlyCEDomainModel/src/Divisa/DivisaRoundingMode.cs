namespace SolraDex.AlyCE.DomainModel.Divisa
{
    using System;
    using System.Runtime.Serialization;

    /// <summary>
    /// Enumera i tipi di arrotondamento di divisa disponibili.
    /// </summary>
    [DataContract]
    public enum DivisaRoundingMode
    {
        /// <summary>
        /// Arrotondamento matematico (standard)
        /// </summary>
        [EnumMember]
        Math = 0,

        /// <summary>
        /// Arrotondamento per eccesso (valore massimo nell'area di arrotondamento)
        /// </summary>
        [EnumMember]
        Ceiling = 1,

        /// <summary>
        /// Arrotondamento per difetto (valore minimo nell'area di arrotondamento)
        /// </summary>
        [EnumMember]
        Floor = 2,

        /// <summary>
        /// Arrotondamento tipo italia (centesimo di euro superiore)
        /// </summary>
        [EnumMember]
        Fiscal = 3
    }
}
