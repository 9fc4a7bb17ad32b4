/*
 * Typed, data-contract-serializable collection of AnagraficaDistintaBasePD entities; it adds no
 * behaviour, and its three constructors (empty, from a list, from a single BaseEntity) simply pass
 * through to EntityCollection.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
	[DataContract]
	public class AnagraficaDistintaBasePDSet : EntityCollection<AnagraficaDistintaBasePD>
	{
		#region Auto-generated constructors
		
		public AnagraficaDistintaBasePDSet()
		{
		}
		
		public AnagraficaDistintaBasePDSet(List<AnagraficaDistintaBasePD> list)
			: base(list)
		{
		}

		public AnagraficaDistintaBasePDSet(BaseEntity entity)
			: base(entity)
		{
		}


		#endregion
	}
}
