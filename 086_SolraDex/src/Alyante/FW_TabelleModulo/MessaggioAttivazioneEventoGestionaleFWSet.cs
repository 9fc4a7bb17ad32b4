namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Typed collection of MessaggioAttivazioneEventoGestionaleFW (the set that the entity's
    /// EntitySetName names and its biz searches).
    /// </summary>
    [DataContract]
    public class MessaggioAttivazioneEventoGestionaleFWSet : EntityCollection<MessaggioAttivazioneEventoGestionaleFW>
    {
        public MessaggioAttivazioneEventoGestionaleFWSet() : base() { }

        public MessaggioAttivazioneEventoGestionaleFWSet(List<MessaggioAttivazioneEventoGestionaleFW> list)
            : base(list)
        {
        }

        public MessaggioAttivazioneEventoGestionaleFWSet(BaseEntity entity)
            : base((IEntity)entity)
        {
        }
    }
}
