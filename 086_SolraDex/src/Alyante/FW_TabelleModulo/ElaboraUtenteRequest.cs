/*
 * Data contract carrying one integer id; IsReference keeps shared object identity when serialized.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Runtime.Serialization;

    [DataContract(IsReference = true)]
    public class ElaboraUtenteRequest
    {
        [DataMember]
        public int id { get; set; }
    }
}
