/*
 * A typed collection of EventoNotificaAppMobileFW entities that can be serialized as a data
 * contract, with constructors that forward to EntityCollection. Its only behaviour of its own is
 * AttachEntity, which links an item to the collection's parent when that parent is a
 * NotificaAppMobileFW.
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
	public class EventoNotificaAppMobileFWSet : EntityCollection<EventoNotificaAppMobileFW>
	{
		#region ---- constructors ----
	
		public EventoNotificaAppMobileFWSet()
			: base()
		{}
	
		public EventoNotificaAppMobileFWSet(List<EventoNotificaAppMobileFW> list)
			: base(list)
		{}
	
		public EventoNotificaAppMobileFWSet(NotificaAppMobileFW entity)
			: base(entity)
		{}
	
		public EventoNotificaAppMobileFWSet(BaseEntity entity)
			: base(entity)
		{}
		#endregion
	

		#region ---- methods ----
		protected override sealed void AttachEntity(EventoNotificaAppMobileFW item)
		{
			// ParentEntity is read through the explicit IEntityCollection interface, and the as
			// cast gives null when there is no parent or it has another type.
			NotificaAppMobileFW parentEntity = ((IEntityCollection)this).ParentEntity as NotificaAppMobileFW;
			// Without a matching parent, the item's Parent is left as it was.
			if (parentEntity != null)
			item.Parent = parentEntity;
		}
		#endregion

	}
}
