/*
 * Binds BaseDal to the AnagraficaCIGCUPCO entity, key and set types and overrides only the
 * metadata name, matching the string AnagraficaCIGCUPCOBiz returns.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagraficaCIGCUPCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagraficaCIGCUPCO, SolraDex.Alyante.CO_TabelleModulo.AnagraficaCIGCUPCO.AnagraficaCIGCUPCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagraficaCIGCUPCOSet>
	{
		protected override string MetaDataBizName
		{
			get { return "AnagraficaCIGCUPCOBiz"; }
		}
	}
}
