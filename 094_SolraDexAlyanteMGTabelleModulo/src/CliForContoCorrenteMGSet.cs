/*
 * A typed collection of CliForContoCorrenteMG items that can be created empty, from a list, or
 * bound to an owning entity. When an item is attached, it gets a back-reference to whichever of
 * two owner kinds holds the collection.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.MG_TabelleModulo {
    [DataContract()]
    public class CliForContoCorrenteMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.CliForContoCorrenteMG> {
        public CliForContoCorrenteMGSet() {
        }
	    public CliForContoCorrenteMGSet(System.Collections.Generic.List<SolraDex.Alyante.MG_TabelleModulo.CliForContoCorrenteMG> list) : base(list) {
	    }
		public CliForContoCorrenteMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : base(entity as SolraDex.AlyCE.DomainModel.IEntity) {
		}
		#region Gestione ParentEntity
		/// <summary>
		/// Picks the back-reference by the owner's runtime type name, so an owner of any other type
		/// leaves the item unlinked. ParentEntity must be set first, because its type is read on
		/// every call.
		/// </summary>
		protected sealed override void AttachEntity(CliForContoCorrenteMG item) {
			IEntityCollection collection = this;
			// The match is on the simple type name, not the type, so a subclass of
			// ClienteFornitoreMG has another name and falls through to the next check.
			if(collection.ParentEntity.GetType().Name == "ClienteFornitoreMG") {
				SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG parentClienteFornitoreMG = (ClienteFornitoreMG)(object)collection.ParentEntity;
				if (parentClienteFornitoreMG != null) {
					item.ParentClienteFornitore = parentClienteFornitoreMG;
				}
			}
			else if(collection.ParentEntity.GetType().Name == "CliForClassificazioniMG") {
				SolraDex.Alyante.MG_TabelleModulo.CliForClassificazioniMG parentCliForClassificazioniMG = (CliForClassificazioniMG)(object)collection.ParentEntity;
				if (parentCliForClassificazioniMG != null) {
					item.ParentCliForClassificazioni = parentCliForClassificazioniMG;
				}
			}
		}
		#endregion
    }
}
