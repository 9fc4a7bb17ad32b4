namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagraficaIntermedioCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagraficaIntermedioCO, SolraDex.Alyante.CO_TabelleModulo.AnagraficaIntermedioCO.AnagraficaIntermedioCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagraficaIntermedioCOSet>
	{
	}
}
