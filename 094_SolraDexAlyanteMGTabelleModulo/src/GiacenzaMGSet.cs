/*
 * Typed collection of GiacenzaMG entities whose constructors pass a list or a parent entity
 * straight to the base collection.
 */
using SolraDex.AlyCE.DomainModel;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_TabelleModulo {

	[DataContract]
	public class GiacenzaMGSet : EntityCollection<GiacenzaMG> {
		public GiacenzaMGSet() {
		}

		public GiacenzaMGSet(List<GiacenzaMG> list)
			: base(list){
		}

		public GiacenzaMGSet(BaseEntity entity)
			: base(entity){
		}
	}
}
