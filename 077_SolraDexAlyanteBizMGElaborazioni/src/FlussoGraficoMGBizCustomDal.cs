/*
 * Runs the SPMG_FLUSDOCBR stored procedure with the caller's parameters plus two newly generated
 * tempdb table names, then reads header rows and detail rows from those tables. Each public entry
 * point opens a connection wrap and calls ExecuteStored, which stores the new names in
 * TableTestate and TableRighe. It then queries the header table through the shared Query helper.
 * Because the names are instance state, GetRighe(int), GetTestataColonne and CleanTempTable act on
 * the latest ExecuteStored call on the same instance. ExecuteAndGetTableName hands the names out
 * in a FlussoReturn so that detail rows can be read later by name.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Text.RegularExpressions;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Elaborazioni;

namespace SolraDex.Alyante.Biz.MG_Elaborazioni
{
    public class FlussoGraficoMGBizCustomDal
    {
        /// <summary>
        /// Accepts only names shaped like those ExecuteStored builds, e.g.
        /// tempdb.dbo.TMP_FLUSSO_RIGHE_3f2504e0_4. It is anchored at both ends, so nothing can
        /// follow the hex-and-underscore suffix. GetRighe checks this pattern because it formats
        /// the name straight into SQL text.
        /// </summary>
        private static readonly Regex RigheTableNamePattern = new Regex(@"^tempdb\.dbo\.TMP_FLUSSO_RIGHE_[0-9A-Fa-f_]+$");

        private bool _cleaned;

        private Query _query;

        /// <summary>
        /// Created on first use and then reused for every query this instance runs.
        /// </summary>
        private Query Query
        {
            get { return _query ?? (_query = new Query()); }
        }

        /// <summary>
        /// Adds each caller pair as an input parameter, then the two string output parameters and
        /// the two table-name inputs, and runs the procedure on a connection the caller keeps open.
        /// It returns the output values keyed by parameter name. Each call overwrites TableTestate
        /// and TableRighe, so names from an earlier call are no longer reachable through this
        /// instance.
        /// </summary>
        private Dictionary<string, object> ExecuteStored(DbConnection Conn, IDictionary<string, object> parametersIn)
        {
            var parameterList = new List<DbParameter>();
            DbCommand cmd = Conn.CreateCommand();

            foreach (var item in parametersIn)
            {
                DbParameter prm = cmd.CreateParameter();
                prm.ParameterName = item.Key;
                prm.Value = item.Value;
                parameterList.Add(prm);
            }

            DbParameter prmSqlString = cmd.CreateParameter();
            prmSqlString.ParameterName = "OUT_SQLSTRING";
            prmSqlString.Direction = ParameterDirection.Output;
            prmSqlString.DbType = DbType.String;
            prmSqlString.Value = 1;
            parameterList.Add(prmSqlString);

            DbParameter prmSqlStringDocumenti = cmd.CreateParameter();
            prmSqlStringDocumenti.ParameterName = "OUT_SQLSTRINGDOCUMENTI";
            prmSqlStringDocumenti.Direction = ParameterDirection.Output;
            prmSqlStringDocumenti.DbType = DbType.String;
            prmSqlStringDocumenti.Value = 1;
            parameterList.Add(prmSqlStringDocumenti);

            // Takes the first 10 characters of a new GUID and turns its hyphen into an underscore,
            // so 3f2504e0-4b... becomes 3f2504e0_4. Both tables share that suffix, and the result
            // holds only hex digits and underscores, as RigheTableNamePattern requires.
            string guid = Guid.NewGuid().ToString().Substring(0, 10).Replace('-', '_');
            TableTestate = "tempdb.dbo.TMP_FLUSSO_TESTATE_" + guid;
            TableRighe = "tempdb.dbo.TMP_FLUSSO_RIGHE_" + guid;
            var nomeTabellaOut = cmd.CreateParameter();
            nomeTabellaOut.ParameterName = "NOME_TABELLA_OUT";
            nomeTabellaOut.Value = TableTestate;
            parameterList.Add(nomeTabellaOut);

            var nomeTabellaDocumentiOut = cmd.CreateParameter();
            nomeTabellaDocumentiOut.ParameterName = "NOME_TABELLADOCUMENTI_OUT";
            nomeTabellaDocumentiOut.Value = TableRighe;
            parameterList.Add(nomeTabellaDocumentiOut);

            var fluss = new Dictionary<string, object>();

            cmd.CommandType = CommandType.StoredProcedure;
            cmd.CommandText = "SPMG_FLUSDOCBR";
            foreach (DbParameter dbpar in parameterList)
                cmd.Parameters.Add(dbpar);

            // Success is signalled only by -1, the value ADO.NET returns when no rows-affected
            // count is reported; any count, including 0, raises DataException.
            int ret = cmd.ExecuteNonQuery();

            if (ret != -1)
                throw new DataException("Esecuzione Stored non riuscita");

            // Output values are read after execution, when the provider has filled them.
            fluss.Add(prmSqlString.ParameterName, prmSqlString.Value);
            fluss.Add(prmSqlStringDocumenti.ParameterName, prmSqlStringDocumenti.Value);

            return fluss;
        }

        private List<Dictionary<string, object>> GetTestate(DbConnection conn, IDictionary<string, object> parametersIn)
        {
            // The procedure runs first so that TableTestate names the table it just filled on this
            // connection.
            ExecuteStored(conn, parametersIn);

            return Query.ExecuteResult(conn, "SELECT * FROM " + TableTestate);
        }

        /// <summary>
        /// Has no catch block, so failures reach the caller with their original exception type.
        /// Query reads all rows into dictionaries before copying them onto entities.
        /// </summary>
        public FlussoGraficoTestateMGSet GetTestateEntityPrimaDbPoiAssegno(IDictionary<string, object> parametersIn)
        {
            FlussoGraficoTestateMGSet result = null;

            using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                DbConnection conn = conProvider.Connection;
                ExecuteStored(conn, parametersIn);

                result = Query.ExecuteResultFlussoPrimaDbPoiAssegnazione(conn, "SELECT * FROM " + TableTestate);
            }

            return result;
        }

        /// <summary>
        /// Any failure, including one from the procedure, is rethrown as a plain Exception whose
        /// message embeds the original exception's text. The original is not attached as
        /// InnerException.
        /// </summary>
        public FlussoGraficoTestateMGSet GetTestateEntity(IDictionary<string, object> parametersIn)
        {
            FlussoGraficoTestateMGSet result = null;
            try
            {
                using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
                {
                    DbConnection conn = conProvider.Connection;
                    ExecuteStored(conn, parametersIn);

                    result = Query.ExecuteResultFlussoDiretto(conn,
                        string.Format("SELECT * FROM {0}", TableTestate));
                }
            }
            catch (Exception ex)
            {
                string message = string.Format("Errore in FlussoGraficoDal custom GetRighe {0}", ex);
                throw new Exception(message);
            }
            return result;
        }

        /// <summary>
        /// Only runs the procedure and returns both names; the tables stay for later
        /// GetRighe(FlussoReturn, int) calls until CleanTempTable drops them.
        /// </summary>
        public FlussoReturn ExecuteAndGetTableName(IDictionary<string, object> parametersIn)
        {
            try
            {
                using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
                {
                    DbConnection conn = conProvider.Connection;
                    ExecuteStored(conn, parametersIn);
                    return new FlussoReturn(TableTestate, TableRighe);
                }
            }
            catch (Exception ex)
            {
                string message = string.Format("Errore in FlussoGraficoDal Custom ExecuteAndGetTableName {0}", ex);
                throw new Exception(message);
            }
        }

        /// <summary>
        /// Null until the first ExecuteStored call, then replaced by each later one.
        /// </summary>
        private string _tableTestate;

        private string TableTestate
        {
            get { return _tableTestate; }
            set { _tableTestate = value; }
        }

        private string _tableRighe;

        private string TableRighe
        {
            get { return _tableRighe; }
            set { _tableRighe = value; }
        }

        /// <summary>
        /// Reads the header rows and then the header column list on the same connection. The column
        /// list comes from a zero-row query, so it is filled even when there are no header rows.
        /// The rows are an already read list, so the lazy LINQ projection only casts each
        /// dictionary to IDictionary.
        /// </summary>
        public TestateReturn GetTestata(IDictionary<string, object> parametersIn)
        {
            using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                DbConnection conn = conProvider.Connection;
                var resultado = GetTestate(conn, parametersIn);
                var testataColonne = GetTestataColonne(conn);
                return new TestateReturn(from y in resultado select (IDictionary)y, testataColonne);
            }
        }

        public List<Dictionary<string, object>> GetRighe(FlussoReturn flussoRet, int idDocumento)
        {
            return GetRighe(flussoRet.RigheTableName, idDocumento);
        }

        /// <summary>
        /// Uses this instance's latest detail table; before any ExecuteStored call TableRighe is
        /// null and validation fails.
        /// </summary>
        public List<Dictionary<string, object>> GetRighe(int idDocumento)
        {
            return GetRighe(TableRighe, idDocumento);
        }

        /// <summary>
        /// The name must match RigheTableNamePattern before it is formatted into SQL, while
        /// idDocumento, being an int, enters as digits, e.g. WHERE ID = 42. A bad name raises
        /// ArgumentException, which the catch rewraps as a plain Exception. This opens its own
        /// connection wrap, so the table must outlive the wrap that ran the procedure.
        /// </summary>
        private List<Dictionary<string, object>> GetRighe(string tableName, int idDocumento)
        {
            try
            {
                if (tableName == null || !RigheTableNamePattern.IsMatch(tableName))
                    throw new ArgumentException("Nome tabella non valido", "tableName");

                using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
                {
                    var conn = conProvider.Connection;
                    return Query.ExecuteResult(conn, string.Format("SELECT * FROM {0} WHERE ID = {1} ", tableName, idDocumento));
                }
            }
            catch (Exception ex)
            {
                string message = string.Format("Errore in FlussoGraficoDal custom GetRighe {0}", ex);
                throw new Exception(message);
            }
        }

        private List<string> GetTestataColonne(DbConnection conn)
        {
            return Query.GetColumnsByTableName(conn, TableTestate);
        }

        /// <summary>
        /// Drops the detail table and then the header table, each only if OBJECT_ID finds it, so a
        /// missing table is skipped rather than raising an error. Query.ExecuteNoResult opens a
        /// separate connection wrap for each statement.
        /// </summary>
        public bool CleanTempTable()
        {
            if (_cleaned)
                return false;
            try
            {
                string righeTable = string.Format("IF NOT OBJECT_ID('{0}') IS NULL DROP TABLE {0}", TableRighe);
                Query.ExecuteNoResult(righeTable);

                righeTable = string.Format("IF NOT OBJECT_ID('{0}') IS NULL DROP TABLE {0}", TableTestate);
                Query.ExecuteNoResult(righeTable);
                _cleaned = false;
                return true;
            }
            catch (Exception ex)
            {
                string message = string.Format("Errore in FlussoGraficoDal custom GetRighe {0}", ex);
                throw new Exception(message);
            }
        }
    }
}
