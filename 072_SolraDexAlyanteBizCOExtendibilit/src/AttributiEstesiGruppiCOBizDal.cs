using SolraDex.Common;
using SolraDex.Common.BusinessModel;

using SolraDex.AlyCE;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaModel;

using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.Biz.CO_Extendibility
{
	/// <summary>
	/// Classe del Data Access Layer: AttributiEstesiGruppiCOBizDal. 
	/// </summary>
	public class AttributiEstesiGruppiCOBizDal : BaseDal<AttributiEstesiGruppiCO, AttributiEstesiGruppiCO.AttributiEstesiGruppiCOKey, AttributiEstesiGruppiCOSet> 
	{
		/// <summary>
		/// Nome del Biz collegato per un corretto accesso ai dati.
		/// </summary>
		protected override string MetaDataBizName {get {return "AttributiEstesiGruppiCOBiz";}}
	}

}
