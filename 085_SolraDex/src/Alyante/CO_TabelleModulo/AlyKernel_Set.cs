/*
 * Serializable collections for two entity types, built on EntityCollection; the bank-entry
 * collection can be created with an owning AziendaCO and ties each attached item to it as Parent.
 */
using System.Runtime.Serialization;
using System.Collections.Generic;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo {
	#region Entities

	#region AziendaBancaCOSet

	[ DataContract()]
	public class AziendaBancaCOSet : SolraDex.AlyCE.DomainModel.EntityCollection<AziendaBancaCO>
	{
		public AziendaBancaCOSet(): base() 
		{
		}

		public AziendaBancaCOSet(List<AziendaBancaCO> list): base(list) 
		{
		}
		
		public AziendaBancaCOSet(AziendaCO entity): 
			base((IEntity)entity)
		{
		}
		
		public AziendaBancaCOSet(BaseEntity entity): 
			base((IEntity)entity)
		{
		}

		#region AttachEntity

		protected sealed override void AttachEntity(AziendaBancaCO item) 
		{
			
			// The owner given to a constructor is used only if it is an AziendaCO; with any other
			// owner, or none, the item's Parent is left unchanged.
			AziendaCO parentEntity = ((IEntityCollection)this).ParentEntity as AziendaCO;
			if (parentEntity != null) { 
				item.Parent = parentEntity;
			}	
		}
		#endregion
		

	}

    
	#endregion
	#region AziendaCOSet

	[ DataContract()]
	public class AziendaCOSet : SolraDex.AlyCE.DomainModel.EntityCollection<AziendaCO>
	{
		public AziendaCOSet(): base() 
		{
		}

		public AziendaCOSet(List<AziendaCO> list): base(list) 
		{
		}
		
		public AziendaCOSet(BaseEntity entity): 
			base((IEntity)entity)
		{
		}

	}

    
	#endregion
	#endregion
}
