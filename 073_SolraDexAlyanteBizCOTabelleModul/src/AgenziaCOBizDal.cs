/*
 * Binds BaseDal to the AgenziaCO entity, key and set types. Its metadata name is the same string
 * that AgenziaCOBiz returns.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;

	// lasciare, per mantenere il clone al posto del padre
	public class AgenziaCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AgenziaCO, SolraDex.Alyante.CO_TabelleModulo.AgenziaCO.AgenziaCOKey, SolraDex.Alyante.CO_TabelleModulo.AgenziaCOSet>
	{
		protected override string MetaDataBizName
		{
			get { return "AgenziaCOBiz"; }
		}
	}
}
