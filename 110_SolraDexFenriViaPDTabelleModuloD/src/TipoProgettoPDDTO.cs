/*
 * Holds a project-type record that ProgettoPDDTO embeds through TipoPd, serialized with no XML
 * namespace.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
namespace SolraDex.FenriVia.PD_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class TipoProgettoPDDTO : BaseDTO
    {

        [DataMember]
        public string Codice { get; set; }

        [DataMember]
        public string Descr { get; set; }

        [DataMember]
        public decimal FlgCespite { get; set; }

        /// <summary>
        /// FlgModello is a byte and FlgCespite a decimal, and both default to 0 when unset.
        /// </summary>
        [DataMember]
        public byte FlgModello { get; set; }

        [DataMember]
        public int Idprov { get; set; }

        [DataMember]
        public decimal IndTipo { get; set; }
    }
}
