namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagraficaSezionaleCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagraficaSezionaleCO, SolraDex.Alyante.CO_TabelleModulo.AnagraficaSezionaleCO.AnagraficaSezionaleCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagraficaSezionaleCOSet>
	{
	}
}
