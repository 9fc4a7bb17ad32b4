using System.Collections.Generic;
using SolraDex.AlyCE.Shared.MultiCompany;
using SolraDex.AlyCE.Shared.MultiCompany.CustomTableTypes;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
	/// Raccolta di entità ContrattoMG
    /// </summary>
	[DataContract]
	public class ContrattoMGSet :EntityCollection<ContrattoMG>
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ContrattoMGSet"/>.
        /// </summary>
        public ContrattoMGSet() : base() {}

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ContrattoMGSet"/>.
        /// </summary>
        /// <param name="list">Occorrenze</param>
        public ContrattoMGSet(List<ContrattoMG> list) : base(list){}
        
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ContrattoMGSet"/>.
        /// </summary>
        /// <param name="entity">Entità</param>
        public ContrattoMGSet(BaseEntity entity) : base(entity){}
    }
}
