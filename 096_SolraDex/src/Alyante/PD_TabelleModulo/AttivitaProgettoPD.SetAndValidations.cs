using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.Aspect;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validation;
namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Classe: AttivitaProgettoPDSet
    /// <summary>
    /// Rappresenta l'entit็ AttivitaProgettoPDSet.
    /// </summary>
    [DataContract]
    public class AttivitaProgettoPDSet : EntityCollection<AttivitaProgettoPD>
    {
    #region Costruttori
        /// <summary>
        ///  Costruttore vuoto
        /// </summary>
        public AttivitaProgettoPDSet() : base()
        {
        }
        /// <summary>
        /// Inizializza una collezzione a partire da una lista di dati gi# esistenti.
        /// </summary>
        public AttivitaProgettoPDSet(List<AttivitaProgettoPD> list) : base(list)
        {
        }
        /// <summary>
        /// Inizializza una collezzione derivata da un'entit# figlia di navigazione, come ad
        /// esempio un detail. Il proprietario dei dati, in caso di modifiche e salvataggio,
        /// sarebbe comunque l'entit# root.
        /// </summary>
        public AttivitaProgettoPDSet(ProgettoPD entity) : base((IEntity)entity)
        {
        }
        /// <summary>
        /// Inizializza una collezzione derivata da un'entit# figlia di navigazione, come ad
        /// esempio un detail. Il proprietario dei dati, in caso di modifiche e salvataggio,
        /// sarebbe comunque l'entit# root.
        /// </summary>
        public AttivitaProgettoPDSet(BaseEntity entity) : base(entity)
        {
        }
    #endregion
        /// <summary>
        /// Metodo di Collezzione di AttivitaProgettoPDSet. In questo metodo vado ad associare il componente genitore
        /// al componente del detail, in modo da poter utilizzare alcune informazioni
        /// tipiche del parent all'interno della logica sul 'detail'
        /// </summary>
        /// <param name="item"></param>
        protected override sealed void AttachEntity(AttivitaProgettoPD item)
        {
            // ParentEntity is read through the IEntityCollection interface because it may be
            // implemented explicitly. It is null or of another type when the set was built empty,
            // from a list, or from a BaseEntity that is not a ProgettoPD.
            ProgettoPD parent = ((IEntityCollection)this).ParentEntity as ProgettoPD;
            // Without a ProgettoPD owner the item keeps whatever Parent it already had, so no link
            // is cleared. Every item attached to a set built from a project gets that project as
            // Parent, which lets detail logic read values from the parent record.
            if (parent != null)
                item.Parent = parent;
        }
    }
    #endregion
    #region Classe: AttivitaProgettoPD_Validations
    /// <summary>
    /// Classe utilizzata per validare l'entit.
    /// </summary>
    public class AttivitaProgettoPD_Validations
    {
    }
    #endregion
}
