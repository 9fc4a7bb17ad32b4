/*
 * Collection of BancaCO items; unlike the Azienda sets it adds no owner-linking of its own, and
 * its validations class is empty.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class BancaCOSet : EntityCollection<BancaCO> {
	
		public BancaCOSet() {}

		public BancaCOSet(List<BancaCO> list) : base(list) {}

		public BancaCOSet(BaseEntity entity) : base(entity) {}
	
	}

	[Serializable()]
	public class BancaCO_Validations {
	}
}
#pragma warning restore 1591
