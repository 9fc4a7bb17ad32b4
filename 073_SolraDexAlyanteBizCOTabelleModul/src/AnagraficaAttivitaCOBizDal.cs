/*
 * Binds BaseDal to the AnagraficaAttivitaCO entity, key and set types and overrides only the
 * metadata name, which matches the string AnagraficaAttivitaCOBiz returns.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagraficaAttivitaCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagraficaAttivitaCO, SolraDex.Alyante.CO_TabelleModulo.AnagraficaAttivitaCO.AnagraficaAttivitaCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagraficaAttivitaCOSet>
	{
		protected override string MetaDataBizName
		{
			get { return "AnagraficaAttivitaCOBiz"; }
		}
	}
}
