using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.Aspect;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validation;
namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Classe: AttivitaGeneralePDSet
    /// <summary>
    /// Rappresenta l'entit็ AttivitaGeneralePDSet.
    /// </summary>
    [DataContract]
    public class AttivitaGeneralePDSet : EntityCollection<AttivitaGeneralePD>
    {
    #region Costruttori
        /// <summary>
        ///  Costruttore vuoto
        /// </summary>
        public AttivitaGeneralePDSet() : base()
        {
        }
        /// <summary>
        /// Inizializza una collezzione a partire da una lista di dati gi# esistenti.
        /// </summary>
        public AttivitaGeneralePDSet(List<AttivitaGeneralePD> list) : base(list)
        {
        }
        /// <summary>
        /// Inizializza una collezzione derivata da un'entit# figlia di navigazione, come ad
        /// esempio un detail. Il proprietario dei dati, in caso di modifiche e salvataggio,
        /// sarebbe comunque l'entit# root.
        /// </summary>
        public AttivitaGeneralePDSet(BaseEntity entity) : base(entity)
        {
        }
    #endregion
    }
    #endregion
    #region Classe: AttivitaGeneralePD_Validations
    /// <summary>
    /// Classe utilizzata per validare l'entit.
    /// </summary>
    public class AttivitaGeneralePD_Validations
    {
    }
    #endregion
}
