/*
 * Carries one Polyedro service row across a DataContractSerializer boundary as plain properties on
 * top of BaseDTO; it holds no logic, and only members marked DataMember are serialized, each under
 * its property name.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.FW_TabelleModulo.DTO
{
    /// <summary>
    /// The Polyedro service row (PolyedroWSFW) in the empty XML namespace: the members of the entity
    /// under their own names, and those that PolyedroWSFWDTOProfile renames.
    /// </summary>
    [DataContract(Namespace = "")]
    public class PolyedroWSFWDTO : BaseDTO
    {
        [DataMember]
        public short Idservizio { get; set; }

        [DataMember]
        public string Descrizione { get; set; }

        /// <summary>
        /// Held as a byte rather than a bool, so any value from 0 to 255 round-trips unchanged;
        /// nothing here limits it to 0 or 1.
        /// </summary>
        [DataMember]
        public byte Attivo { get; set; }

        [DataMember]
        public byte ModAvvio { get; set; }

        [DataMember]
        public string Url { get; set; }

        [DataMember]
        public string UrlWFO { get; set; }

        [DataMember]
        public string IndirizzoDispatcher { get; set; }

        [DataMember]
        public string ServerSQL { get; set; }

        [DataMember]
        public string Database { get; set; }

        [DataMember]
        public string User { get; set; }

        [DataMember]
        public string Password { get; set; }

        [DataMember]
        public string AuthUser { get; set; }

        [DataMember]
        public string AuthPassword { get; set; }

        [DataMember]
        public string Raggruppamento { get; set; }

        [DataMember]
        public string Vocemenu { get; set; }

        [DataMember]
        public string Sigla { get; set; }

        /// <summary>
        /// The nullable members below serialize an absent value as a nil element rather than zero,
        /// so "not set" stays distinct from 0.
        /// </summary>
        [DataMember]
        public int? IdProcedura { get; set; }

        [DataMember]
        public int? Idwfo { get; set; }

        [DataMember]
        public short? Nummsgdaproc { get; set; }
    }
}
