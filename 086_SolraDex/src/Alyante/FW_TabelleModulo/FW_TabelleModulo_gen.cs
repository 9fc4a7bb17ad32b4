/*
 * Declares serializable collection types for two entity kinds and an empty validation class for
 * each. The condition collection overrides AttachEntity so that, when the collection's parent is
 * an AttivazioneEventoGestionaleFW, each attached item gets that parent in its Parent property.
 * Apart from that override, every constructor just forwards its argument to the EntityCollection
 * base.
 */
using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
    [DataContract()]
    public class CartellaMessaggioFWSet : SolraDex.AlyCE.DomainModel.EntityCollection<CartellaMessaggioFW>
    {

        public CartellaMessaggioFWSet()
        {
        }

        public CartellaMessaggioFWSet(System.Collections.Generic.List<CartellaMessaggioFW> list) :
                base(list)
        {
        }

        public CartellaMessaggioFWSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base(entity)
        {
        }
    }

    #region Validations

    /// <summary>
    /// Has no members beyond an empty constructor, so it adds no validation rules.
    /// </summary>
    public class CartellaMessaggioFW_Validations
    {
        public CartellaMessaggioFW_Validations()
        {
        }
    }
    #endregion

    #region Collections
    [DataContract()]
    public class CondizioneAttivazioneEventoGestionaleFWSet : SolraDex.AlyCE.DomainModel.EntityCollection<CondizioneAttivazioneEventoGestionaleFW>
    {

        public CondizioneAttivazioneEventoGestionaleFWSet()
        {
        }

        public CondizioneAttivazioneEventoGestionaleFWSet(System.Collections.Generic.List<CondizioneAttivazioneEventoGestionaleFW> list) : 
                base(list)
        {
        }

        /// <summary>
        /// For an AttivazioneEventoGestionaleFW argument, overload resolution picks this
        /// constructor over the BaseEntity one, but both pass the entity to the same base call.
        /// </summary>
        public CondizioneAttivazioneEventoGestionaleFWSet(AttivazioneEventoGestionaleFW entity) : 
                base(entity)
        {
        }

        public CondizioneAttivazioneEventoGestionaleFWSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : 
                base(entity)
        {
        }

        /// <summary>
        /// Sealed, so subclasses cannot change how items are linked to the parent.
        /// </summary>
        protected override sealed void AttachEntity(CondizioneAttivazioneEventoGestionaleFW item)
        {
            // The as cast gives null when there is no parent or the parent is another entity type.
            AttivazioneEventoGestionaleFW p = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as AttivazioneEventoGestionaleFW;
            // If the cast gives null, the item is left unchanged and its Parent is not touched.
            if ((p != null))
            {
                item.Parent = p;
            }
        }
    }
    #endregion

    #region Validations

    public class CondizioneAttivazioneEventoGestionaleFW_Validations
    {
        public CondizioneAttivazioneEventoGestionaleFW_Validations()
        {
        }
    }
    #endregion

}
