#region Using directives

using System.Collections.Generic;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;

#endregion

namespace SolraDex.Alyante.FW_TabelleModulo {
	/// <summary>
	/// Datamember set class for <see cref="ArgomentoEventoGestionaleFW" />.
	/// </summary>
    [DataContract()]
    public class ArgomentoEventoGestionaleFWSet : EntityCollection<ArgomentoEventoGestionaleFW> {

        /// <summary>
        /// Initializes a new instance of the <see cref="ArgomentoEventoGestionaleFWSet" /> class.
        /// </summary>
        public ArgomentoEventoGestionaleFWSet() : base() { }

		/// <summary>
		/// It initializes a new instance of the <see cref="ArgomentoEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="list">the list.</param>
        public ArgomentoEventoGestionaleFWSet(List<ArgomentoEventoGestionaleFW> list) : base(list) { }

		/// <summary>
		/// It initializes a new instance of the <see cref="ArgomentoEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="entity">the entity.</param>
        public ArgomentoEventoGestionaleFWSet(EventoGestionaleFW entity)
            : base(entity) { }

		/// <summary>
		/// It initializes a new instance of the <see cref="ArgomentoEventoGestionaleFWSet" /> class.
		/// </summary>
		/// <param name="entity">the entity.</param>
        public ArgomentoEventoGestionaleFWSet(BaseEntity entity) : base(entity) { }

		/// <summary>
		/// It attaches the entity.
		/// </summary>
		/// <param name="item">The item.</param>
        protected sealed override void AttachEntity(ArgomentoEventoGestionaleFW item) {
            // The parent is read through the IEntityCollection interface and may be absent or of
            // another type; when the collection has no owning EventoGestionaleFW the cast yields
            // null and the item keeps whatever Parent it already had.
            EventoGestionaleFW parent = ((IEntityCollection)this).ParentEntity as EventoGestionaleFW;
            if (parent != null) {
                // Only a non-null owner is assigned, so a set built empty or from a list never
                // clears an existing link on the added topic.
                item.Parent = parent;
            }
		}
	}
}
