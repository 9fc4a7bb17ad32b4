/*
 * Reads VAnagraficaGeneraleCO rows by code and point in time; the current-version lookup only
 * supplies the present moment to the dated lookup.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Linq;
	using System.Data;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Services;
	using SolraDex.Alyante.CO_TabelleModulo;
	using System.Linq.Expressions;


	// lasciare, per mantenere il clone al posto del padre
	public class AnagGenStoReadOnlyCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.VAnagraficaGeneraleCO, SolraDex.Alyante.CO_TabelleModulo.VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey, SolraDex.Alyante.CO_TabelleModulo.VAnagraficaGeneraleCOSet>
	{
        public VAnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor)
        {
            SimpleSearchRequestInfo info = new SimpleSearchRequestInfo("VAnagraficaGeneraleCOSet");
            info.AddSearch("Codice", SearchComparer.Eq, cg16Codice);
            // The start bound is strict: a version whose DINIVAL equals dateToLookfor exactly is
            // not matched, while one whose DFINEVAL equals it is.
            info.AddSearch("DINIVAL", SearchComparer.Lt, dateToLookfor);
            info.AddSearch("DFINEVAL", SearchComparer.Ge, dateToLookfor);

            // Returns null when nothing matches; if several versions cover the date, which one
            // comes first depends on the order Search returns, since none is applied here.
            return this.Search(info).Cast<VAnagraficaGeneraleCO>().FirstOrDefault();
        }

        public VAnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice)
        {            
            return this.FindAnagByCodeAndDate(cg16Codice, DateTime.Now);
        }

        protected override string MetaDataBizName
        {
            get { return "AnagGenStoReadOnlyCOBiz"; }
        }
	}
}
