/*
 * Bundles article search inputs as a WCF data contract; values are fixed at construction because
 * every setter is private.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    [DataContract()]
    public class RicercaArticoloParams
    {

        /// <summary>
        /// Full form, taking the customer or supplier type and code explicitly.
        /// </summary>
        public RicercaArticoloParams(string codiceRicerca,
                                     bool cercaSoloInMG66,
                                     RicercheAlternative ricerche,
                                     int tipoCF, int codiceCliFor)
        {
            this.CodiceRicerca = codiceRicerca;
            this.CercaSoloInMg66 = cercaSoloInMG66;
            this.Ricerche = ricerche;
            this.TipoCF = tipoCF;
            this.CodiceCliFor = codiceCliFor;
        }

        /// <summary>
        /// Short form chains to the full one with TipoCF = -1 and CodiceCliFor = 0, e.g. new
        /// RicercaArticoloParams("X", false, r) yields TipoCF -1.
        /// </summary>
        public RicercaArticoloParams(string codiceRicerca,
                                     bool cercaSoloInMG66,
                                     RicercheAlternative ricerche)
            :this(codiceRicerca, cercaSoloInMG66, ricerche, -1, 0) {}

        /// <summary>
        /// The DataContractSerializer runs neither constructor on deserialization; it fills these
        /// data members directly, private setters included.
        /// </summary>
        [DataMember()]
        public string CodiceRicerca { get; private set; }
        [DataMember()]
        public bool CercaSoloInMg66 { get; private set; }
        [DataMember()]
        public RicercheAlternative Ricerche { get; private set; }
        [DataMember()]
        public int TipoCF { get; private set; }
        [DataMember()]
        public int CodiceCliFor { get; private set; }
    }
}
