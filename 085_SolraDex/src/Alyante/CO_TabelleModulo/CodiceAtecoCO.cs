/*
 * Typed collection of CodiceAtecoCO items whose constructors only delegate to EntityCollection; it
 * overrides nothing, and CodiceAtecoCO_Validations declares no rules.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class CodiceAtecoCOSet : EntityCollection<CodiceAtecoCO> {
	
		public CodiceAtecoCOSet() {}

		public CodiceAtecoCOSet(List<CodiceAtecoCO> list) : base(list) {}

		/// <summary>
		/// Any BaseEntity may be passed as owner, since this set has no typed owner overload.
		/// </summary>
		public CodiceAtecoCOSet(BaseEntity entity) : base(entity) {}
	
	}

	[Serializable()]
	public class CodiceAtecoCO_Validations {
	}
}
#pragma warning restore 1591
