using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// The Set type for the  <see cref="DestinatarioMessaggioFWSet" /> .
	/// </summary>
	/// <summary> 
	/// Template: CS_CloudEnabledSet
	/// </summary>
	[DataContract]
	public class DestinatarioMessaggioFWSet : EntityCollection<DestinatarioMessaggioFW>
	{
		public DestinatarioMessaggioFWSet() 
		{
		}

		public DestinatarioMessaggioFWSet(List<DestinatarioMessaggioFW> list) : base(list)
		{
		}

		#region entity property
		
		/// <summary>
		/// Typed overload so a MessaggioFW can be given directly as the owning entity.
		/// </summary>
		public DestinatarioMessaggioFWSet(MessaggioFW entity) : base(entity) 
		{
		}

		public DestinatarioMessaggioFWSet(BaseEntity entity) : base(entity) 
		{
		}

		/// <summary>
		/// Si occupa di impostare l'oggetto <see cref="MessaggioFW"/> nelle entità appartenenti alla collezione
		/// </summary>
		/// <param name="item"></param>
		protected sealed override void AttachEntity(DestinatarioMessaggioFW item)
		{
			// Any owner other than a MessaggioFW, including none, makes the cast null and leaves
			// the item's Parent untouched.
			MessaggioFW parentEntity = ((IEntityCollection)this).ParentEntity as MessaggioFW;
			if (parentEntity != null) 
			{
				// Each recipient added while a MessaggioFW owns the set gets that message as
				// Parent.
				item.Parent = parentEntity;
			}
		}
		
		#endregion
	}
}
