/*
 * Carries three decimal search values as DataContract members, so DataContractSerializer includes
 * all three properties; each reads 0 when never assigned.
 */
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    [DataContract]
    public class SearchByAnagraficaParams
    {
        decimal codiceDitta;
        decimal tipoCF;
        decimal codiceAnagrafica;

        /// <summary>
        /// The DataMember attribute sits on the property, so serialization goes through the getter
        /// and setter rather than reading the private field directly.
        /// </summary>
        [DataMember]
        public decimal CodiceDitta
        {
            get { return codiceDitta; }
            set { codiceDitta = value; }
        }

        [DataMember]
        public decimal TipoCF
        {
            get { return tipoCF; }
            set { tipoCF = value; }
        }

        [DataMember]
        public decimal CodiceAnagrafica
        {
            get { return codiceAnagrafica; }
            set { codiceAnagrafica = value; }
        }
    }
}
