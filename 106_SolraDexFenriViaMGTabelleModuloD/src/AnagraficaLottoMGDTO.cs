/*
 * Carries one lot record across a DataContract serializer as plain auto-properties with no logic.
 * Every property is a data member, and the nullable ones let a missing value travel as null.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Services.Common.DTO;

    /// <summary>
    /// An empty namespace serializes element names unqualified, so both ends must agree on that.
    /// </summary>
    [DataContract(Namespace="")]
    public class AnagraficaLottoMGDTO : BaseDTO
    {
        [DataMember]
        public System.String CodArtMg66 { get; set; }

        [DataMember]
        public System.String CodLotto { get; set; }

        [DataMember]
        public System.DateTime Datacre { get; set; }

        /// <summary>
        /// Nullable, unlike Datacre, which falls back to DateTime.MinValue when never set.
        /// </summary>
        [DataMember]
        public System.DateTime? Datascad { get; set; }

        [DataMember]
        public System.String Desclotto { get; set; }

        [DataMember]
        public System.Decimal DittaCg18 { get; set; }

        [DataMember]
        public System.Decimal? IdmediaCg99 { get; set; }

        [DataMember]
        public System.Decimal? Lib1 { get; set; }

        [DataMember]
        public System.String Note { get; set; }

        [DataMember]
        public System.String OpzioneMg5e { get; set; }
    }
}
