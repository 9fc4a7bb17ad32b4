namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Data;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Services;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Common.ConfigurationProviders;
	using SolraDex.AlyCE.Common.Authentication;
	using System.Data.Common;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagGenStoricoCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagGenStoricoCO, SolraDex.Alyante.CO_TabelleModulo.AnagGenStoricoCO.AnagGenStoricoCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagGenStoricoCOSet>
    {
        /// <summary>
        /// The metadata name is the biz name, not the DAL class name.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "AnagGenStoricoCOBiz"; }
        }

        #region AnagGenStoricoCOBizDal Members

        /// <summary>
        /// Retrieve anagrafica by data e codice
        /// </summary>
        /// <param name="cg16Codice"></param>
        /// <param name="dateToLookfor"></param>
        /// <returns></returns>
        public AnagGenStoricoCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor)
        {
            // Only the end date is filtered; there is no start-date bound. Every version whose
            // CG1LDATAFINEVAL >= date qualifies; the earliest-ending one is the one valid then.
            SimpleSearchRequestInfo info = new SimpleSearchRequestInfo("AnagGenStoricoCOSet");
            info.AddSearch("CG1LCodice", SearchComparer.Eq, cg16Codice);
            info.AddSearch("CG1LDATAFINEVAL", SearchComparer.Ge, dateToLookfor);

            IEnumerable<AnagGenStoricoCO> searchResult = this.Search(info).Cast<AnagGenStoricoCO>();
            return searchResult
                .OrderBy(o => o.CG1LDATAFINEVAL)
                .FirstOrDefault();
        }

        /// <summary>
        /// Retrieve anagrafica by codice ordered by data fine validi
        /// </summary>
        /// <param name="cg16Codice"></param>
        /// <returns></returns>
        public AnagGenStoricoCO FindCurrentAnagVersionByCode(int cg16Codice)
        {
            // DateTime.Now is passed, so versions that ended before now are
            // excluded.
            return this.FindAnagByCodeAndDate(cg16Codice, DateTime.Now);
        }

        /// <summary>
        /// Metodo temporaneo in termini di possibilità di SE o ODV, quindi soggetto a modifiche.
        /// </summary>
        /// <param name="cg16Codic"></param>
        public bool StoricizzaAnag(int cg16Codic)
        {
            // The wrapped connection reuses the session's connection provider, so this call takes
            // part in whatever the session has open.
            IConnectionProvider connProvider = FrameworkServices.Session.ConnectionProvider;
            using (IWrappedConnectionProvider wrappedConnection = connProvider.Wrap())
            {
                DbConnection conn = wrappedConnection.Connection;
                // The command is not inside a using block. Only the wrapped connection is
                // disposed.
                DbCommand cmd = conn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                // The stored procedure copies the record identified by CodiceAnagrafica into
                // history, with validity stamped at the current time.
                cmd.CommandText = "SPCO_STORE_STORICOANAGXML";
                
                DbParameter parameter = cmd.CreateParameter();
                // Parameter names here have no "@" prefix, unlike those in the other DAL classes.
                parameter.ParameterName = "CodiceAnagrafica";
                parameter.Value = cg16Codic;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "DataValidita";
                parameter.Value = DateTime.Now;
                cmd.Parameters.Add(parameter);
                
                // ExecuteNonQuery returns -1 when the procedure reports no row count.
                int ret = cmd.ExecuteNonQuery();

                // Success means only "no row count reported". Any reported count, even a positive
                // one, yields false.
                return ret == -1;        
            }
        }

        #endregion
	}
}
