/*
 * Declares typed collection classes for five entity kinds and an empty validations class beside
 * each, with warnings for missing XML comments switched off until the end. Each collection wraps
 * the shared EntityCollection base and can be built empty, from a list, or from an owning entity.
 * The language and range collections also link every attached item back to its owning
 * AttributiEstesiAnagCO, so items added through them point at the same parent the collection
 * belongs to.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_Extendibility { 
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.Shared.Contracts;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Exceptions;
	
	[DataContractAttribute()]
	public class AnagraficaStatoCOSet : EntityCollection<AnagraficaStatoCO> {
		
		public AnagraficaStatoCOSet() {
		}
		public AnagraficaStatoCOSet(System.Collections.Generic.List<AnagraficaStatoCO> list) : 
				base(list) {
		}
		public AnagraficaStatoCOSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	/// <summary>
	/// The validations classes hold nothing but a parameterless constructor, so no rule is enforced
	/// through them.
	/// </summary>
	public class AnagraficaStatoCO_Validations {
		
		public AnagraficaStatoCO_Validations() {
		}
	}

	[DataContractAttribute()]
	public class AttributiEstesiAnagCOSet : EntityCollection<AttributiEstesiAnagCO> {
		
		public AttributiEstesiAnagCOSet() {
		}
		public AttributiEstesiAnagCOSet(System.Collections.Generic.List<AttributiEstesiAnagCO> list) : 
				base(list) {
		}
		public AttributiEstesiAnagCOSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	public class AttributiEstesiAnagCO_Validations {
		
		public AttributiEstesiAnagCO_Validations() {
		}
	}

	[DataContractAttribute()]
	public class AttributiEstesiAnagLinguaCOSet : EntityCollection<AttributiEstesiAnagLinguaCO> {
		
		public AttributiEstesiAnagLinguaCOSet() {
		}
		public AttributiEstesiAnagLinguaCOSet(System.Collections.Generic.List<AttributiEstesiAnagLinguaCO> list) : 
				base(list) {
		}
		/// <summary>
		/// This overload takes the owning AttributiEstesiAnagCO directly, but it reaches the same
		/// base constructor as the BaseEntity overload.
		/// </summary>
		public AttributiEstesiAnagLinguaCOSet(AttributiEstesiAnagCO entity) : 
				base(entity) {
		}
		public AttributiEstesiAnagLinguaCOSet(BaseEntity entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// The cast with as yields null when the collection has no parent or its parent is of
		/// another type, and in that case the item's Parent is left unchanged. Sealed, so
		/// subclasses cannot replace this back-link.
		/// </summary>
		protected sealed override void AttachEntity(AttributiEstesiAnagLinguaCO item) {
			AttributiEstesiAnagCO parentEntity_AttributiEstesiAnagLinguaCO_Parent = ((IEntityCollection)this).ParentEntity as AttributiEstesiAnagCO;
			if ((parentEntity_AttributiEstesiAnagLinguaCO_Parent != null)) {
				item.Parent = parentEntity_AttributiEstesiAnagLinguaCO_Parent;
			}
		}
	}
	
	public class AttributiEstesiAnagLinguaCO_Validations {
		
		public AttributiEstesiAnagLinguaCO_Validations() {
		}
	}

	[DataContractAttribute()]
	public class AttributiEstesiGruppiCOSet : EntityCollection<AttributiEstesiGruppiCO> {
		
		public AttributiEstesiGruppiCOSet() {
		}
		public AttributiEstesiGruppiCOSet(System.Collections.Generic.List<AttributiEstesiGruppiCO> list) : 
				base(list) {
		}
		public AttributiEstesiGruppiCOSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	public class AttributiEstesiGruppiCO_Validations {
		
		public AttributiEstesiGruppiCO_Validations() {
		}
	}

	[DataContractAttribute()]
	public class AttributiEstesiRangeCOSet : EntityCollection<AttributiEstesiRangeCO> {
		
		public AttributiEstesiRangeCOSet() {
		}
		public AttributiEstesiRangeCOSet(System.Collections.Generic.List<AttributiEstesiRangeCO> list) : 
				base(list) {
		}
		public AttributiEstesiRangeCOSet(AttributiEstesiAnagCO entity) : 
				base(entity) {
		}
		public AttributiEstesiRangeCOSet(BaseEntity entity) : 
				base(entity) {
		}
		
		/// <summary>
		/// This follows the language collection: range items get the owning AttributiEstesiAnagCO
		/// as Parent only when the collection's parent is of that type.
		/// </summary>
		protected sealed override void AttachEntity(AttributiEstesiRangeCO item) {
			AttributiEstesiAnagCO parentEntity_AttributiEstesiRangeCO_Parent = ((IEntityCollection)this).ParentEntity as AttributiEstesiAnagCO;
			if ((parentEntity_AttributiEstesiRangeCO_Parent != null)) {
				item.Parent = parentEntity_AttributiEstesiRangeCO_Parent;
			}
		}
	}
	
	public class AttributiEstesiRangeCO_Validations {
		
		public AttributiEstesiRangeCO_Validations() {
		}
	}
}
#pragma warning restore 1591
