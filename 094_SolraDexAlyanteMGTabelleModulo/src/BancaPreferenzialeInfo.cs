/*
 * Holds a byte value and a description string behind plain get/set properties, in a class marked
 * with the DataContract attribute for serialization.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract]
    public class BancaPreferenzialeInfo
    {
        byte progR;
        string descrizione;

        public byte ProgR
        {
            get { return progR; }
            set { progR = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

    }
}
