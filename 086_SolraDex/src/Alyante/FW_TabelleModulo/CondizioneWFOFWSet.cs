using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// The Set type for the  <see cref="CondizioneWFOFWSet" /> .
	/// </summary>
	/// <summary> 
	/// Template: CS_CloudEnabledSet
	/// </summary>
	[DataContract]
	public class CondizioneWFOFWSet : EntityCollection<CondizioneWFOFW>
	{
		public CondizioneWFOFWSet() 
		{
		}

		public CondizioneWFOFWSet(List<CondizioneWFOFW> list) : base(list)
		{
		}

		#region entity property
		
		/// <summary>
		/// Typed overload lets callers pass an EventoWFOFW directly as the owning entity.
		/// </summary>
		public CondizioneWFOFWSet(EventoWFOFW entity) : base(entity) 
		{
		}

		public CondizioneWFOFWSet(BaseEntity entity) : base(entity) 
		{
		}

		/// <summary>
		/// Si occupa di impostare l'oggetto <see cref="EventoWFOFW"/> nelle entità appartenenti alla collezione
		/// </summary>
		/// <param name="item"></param>
		protected sealed override void AttachEntity(CondizioneWFOFW item)
		{
			// The cast yields null when the owner is a BaseEntity of another type or absent, so
			// items then keep their existing Parent.
			EventoWFOFW parentEntity = ((IEntityCollection)this).ParentEntity as EventoWFOFW;
			if (parentEntity != null) 
			{
				// Every item added to a set owned by an EventoWFOFW is linked back to that event.
				item.Parent = parentEntity;
			}
		}
		
		#endregion
	}
}
