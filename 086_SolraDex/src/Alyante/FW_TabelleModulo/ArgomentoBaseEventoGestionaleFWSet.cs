#region Using directives

using System.Collections.Generic;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;

#endregion

namespace SolraDex.Alyante.FW_TabelleModulo {
	/// <summary>
	/// Datamember set class for <see cref="ArgomentoBaseEventoGestionaleFW" />.
	/// </summary>
    [DataContract()]
    public class ArgomentoBaseEventoGestionaleFWSet : EntityCollection<ArgomentoBaseEventoGestionaleFW> {

        /// <summary>
        /// Initializes a new instance of the <see cref="ArgomentoBaseEventoGestionaleFWSet" /> class.
        /// </summary>
        public ArgomentoBaseEventoGestionaleFWSet() : base() { }

        /// <summary>
		/// It initializes a new instance of the <see cref="ArgomentoBaseEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="list">the list.</param>
        public ArgomentoBaseEventoGestionaleFWSet(List<ArgomentoBaseEventoGestionaleFW> list) : base(list) { }

		/// <summary>
		/// It initializes a new instance of the <see cref="ArgomentoBaseEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="entity">the entity.</param>
        public ArgomentoBaseEventoGestionaleFWSet(BaseEntity entity) : base(entity) { }
	}
}
