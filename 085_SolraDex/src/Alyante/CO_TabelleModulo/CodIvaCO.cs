/*
 * Collection of CodIvaCO items built empty, from a list, or from a parent entity, with no per-item
 * attachment logic and an empty validations class.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class CodIvaCOSet : EntityCollection<CodIvaCO> {
	
		public CodIvaCOSet() {}

		public CodIvaCOSet(List<CodIvaCO> list) : base(list) {}

		public CodIvaCOSet(BaseEntity entity) : base(entity) {}
	
	}

	[Serializable()]
	public class CodIvaCO_Validations {
	}
}
#pragma warning restore 1591
