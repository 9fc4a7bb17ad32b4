/*
 * Typed collection of CliForDatiAccompagnamentoMG entities that links each item it attaches back
 * to the collection's owning parent. It picks which back-reference to fill from the parent's
 * runtime type name.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract()]
	public class CliForDatiAccompagnamentoMGSet : EntityCollection<CliForDatiAccompagnamentoMG>
	{
		public CliForDatiAccompagnamentoMGSet() :
			base()
		{
		}

		public CliForDatiAccompagnamentoMGSet(List<CliForDatiAccompagnamentoMG> list) :
			base(list)
		{
		}

		public CliForDatiAccompagnamentoMGSet(BaseEntity entity) :
			base(entity)
		{
		}

		protected sealed override void AttachEntity(CliForDatiAccompagnamentoMG item) 
		{
			// Matching uses the simple type name, so a parent whose type has any name other than
			// the two cases below leaves the item's parent references untouched.
			switch(((IEntityCollection)this).ParentEntity.GetType().Name) 
			{
				case "ClienteFornitoreMG":
					var parentClienteFornitore = (ClienteFornitoreMG)((IEntityCollection)this).ParentEntity;
					if(parentClienteFornitore != null)
						item.ParentClienteFornitore = parentClienteFornitore;
					break;
				case "CliForClassificazioniMG":
					var parentCliForClassificazioni = (CliForClassificazioniMG)((IEntityCollection)this).ParentEntity;
					if(parentCliForClassificazioni != null)
						item.ParentCliForClassificazioni= parentCliForClassificazioni;
					break;
			}
		}
	}
}
