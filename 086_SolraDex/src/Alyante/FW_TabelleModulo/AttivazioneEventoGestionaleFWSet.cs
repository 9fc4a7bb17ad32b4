#region Using directives

using System.Collections.Generic;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;

#endregion

namespace SolraDex.Alyante.FW_TabelleModulo {
	/// <summary>
	/// Datamember set class for <see cref="AttivazioneEventoGestionaleFW" />.
	/// </summary>
    [DataContract()]
    public class AttivazioneEventoGestionaleFWSet : EntityCollection<AttivazioneEventoGestionaleFW> {

        /// <summary>
        /// Initializes a new instance of the <see cref="AttivazioneEventoGestionaleFWSet" /> class.
        /// </summary>
        public AttivazioneEventoGestionaleFWSet() : base() { }

		/// <summary>
		/// It initializes a new instance of the <see cref="AttivazioneEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="list">the list.</param>
        public AttivazioneEventoGestionaleFWSet(List<AttivazioneEventoGestionaleFW> list) : base(list) { }

		/// <summary>
		/// It initializes a new instance of the <see cref="AttivazioneEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="entity">the entity.</param>
        public AttivazioneEventoGestionaleFWSet(BaseEntity entity) : base(entity) { }
	}
}
