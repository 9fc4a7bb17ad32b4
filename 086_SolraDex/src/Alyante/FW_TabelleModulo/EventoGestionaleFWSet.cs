/*
 * A typed collection of EventoGestionaleFW entities that can be serialized as a data contract. It
 * adds nothing to EntityCollection: its three constructors pass an empty start, an existing list
 * or a BaseEntity straight to the base.
 */
using System.Collections.Generic;

using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;


//----------------------- use directives -----------------------

using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.DomainModel;
//--------------------------------------------------------------

	[DataContractAttribute]
	public class EventoGestionaleFWSet : EntityCollection<EventoGestionaleFW>
	{
		#region ---- constructors ----
	
		public EventoGestionaleFWSet()
			: base()
		{}
	
		public EventoGestionaleFWSet(List<EventoGestionaleFW> list)
			: base(list)
		{}
	
		public EventoGestionaleFWSet(BaseEntity entity)
			: base(entity)
		{}
		#endregion
	}
}
