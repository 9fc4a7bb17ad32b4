/*
 * Runs SQL text for the flow data object and turns the resulting readers into lists of name-keyed
 * dictionaries, FlussoGraficoTestateMG entities or column-name lists. Most methods take a
 * connection that the caller opened and still owns. ExecuteNoResult instead opens its own
 * connection wrap through the session provider. Column names come from the reader's schema table
 * or from GetName, and values are fetched by the ordinal found for each name.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Elaborazioni;

namespace SolraDex.Alyante.Biz.MG_Elaborazioni
{
    public class Query
    {
        /// <summary>
        /// The reader is returned open; the caller reads it and disposes it.
        /// </summary>
        private DbDataReader ExecuteReader(DbConnection Conn, string querySql)
        {
            DbCommand cmd = Conn.CreateCommand();
            cmd.CommandType = CommandType.Text;
            cmd.CommandText = querySql;
            return cmd.ExecuteReader();
        }

        /// <summary>
        /// Opens and disposes its own connection wrap on each call, so these statements do not
        /// share a connection with the caller's reader-based queries.
        /// </summary>
        private int ExecuteNonQuery(string querySql)
        {
            using (var conProvider = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                DbConnection Connection = conProvider.Connection;
                DbCommand cmd = Connection.CreateCommand();
                cmd.CommandType = CommandType.Text;
                cmd.CommandText = querySql;
                return cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Reads the column list before any row, then copies each row into a name-keyed dictionary.
        /// The reader is disposed here, but the connection stays with the caller.
        /// </summary>
        public List<Dictionary<string, object>> ExecuteResult(DbConnection conn, string sqlQuery)
        {
            using (DbDataReader reader = ExecuteReader(conn, sqlQuery))
            {
                var result = Columns(reader);
                return GetDatiByColumnName(reader, result);
            }
        }

        /// <summary>
        /// Copies each row onto a new entity while still reading, with one SetColumnValue call per
        /// column name. An error in SetColumnValue stops the read and is rethrown.
        /// </summary>
        public FlussoGraficoTestateMGSet ExecuteResultFlussoDiretto(DbConnection conn, string sqlQuery)
        {
            DbCommand cmd = conn.CreateCommand();

            cmd.CommandType = CommandType.Text;
            cmd.CommandText = sqlQuery;
            using (DbDataReader reader = cmd.ExecuteReader())
            {
                List<string> columns = Columns(reader);

                FlussoGraficoTestateMGSet listaTmp = new FlussoGraficoTestateMGSet();

                while (reader.Read())
                {
                    object[] vs = new object[reader.FieldCount];
                    reader.GetValues(vs);
                    var temp = new FlussoGraficoTestateMG();

                    foreach (var columnName in columns)
                    {
                        try
                        {
                            var columnValue = reader.GetValue(reader.GetOrdinal(columnName));
                            temp.SetColumnValue(columnName, columnValue);
                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }
                    }
                    listaTmp.Add(temp);
                }
                return listaTmp;
            }
        }

        /// <summary>
        /// Reads every row into a dictionary keyed by GetName, and copies the pairs onto new
        /// entities only after the reader is exhausted. ToDictionary throws ArgumentException when
        /// two result columns share a name.
        /// </summary>
        public FlussoGraficoTestateMGSet ExecuteResultFlussoPrimaDbPoiAssegnazione(DbConnection Conn, string sqlQuery)
        {
            DbCommand cmd = Conn.CreateCommand();
            cmd.CommandType = CommandType.Text;
            cmd.CommandText = sqlQuery;
            using (var reader = cmd.ExecuteReader())
            {
                var rs = new List<Dictionary<string, object>>();
                while (reader.Read())
                {
                    var rowDictionary = Enumerable.Range(0, reader.FieldCount).ToDictionary(i => reader.GetName(i), i => reader.GetValue(i));
                    rs.Add(rowDictionary);
                }

                var lista = new FlussoGraficoTestateMGSet();
                foreach (var res in rs)
                {
                    var dic = res;
                    var flusso = new FlussoGraficoTestateMG();
                    foreach (var row in dic)
                    {
                        flusso.SetColumnValue(row.Key, row.Value);
                    }
                    lista.Add(flusso);
                }
                return lista;
            }
        }

        public int ExecuteNoResult(string sqlQuery)
        {
            return ExecuteNonQuery(sqlQuery);
        }

        /// <summary>
        /// Takes the ColumnName field of each schema row in column order; a null schema table
        /// yields an empty list.
        /// </summary>
        private static List<string> Columns(DbDataReader reader)
        {
            List<string> columns = new List<string>();
            var SchemaTable = reader.GetSchemaTable();
            if (SchemaTable == null)
                return columns;

            foreach (DataRow rw in SchemaTable.Rows)
            {
                columns.Add(rw.Field<string>("ColumnName"));
            }
            return columns;
        }

        /// <summary>
        /// Keys each row's first ncol values by ordinal 0 to ncol-1; an ncol larger than FieldCount
        /// makes GetValue throw.
        /// </summary>
        private static List<Dictionary<int, object>> GetDatiDictionariesNumeric(DbDataReader reader, int ncol)
        {
            List<Dictionary<int, object>> result = new List<Dictionary<int, object>>();

            while (reader.Read())
            {
                Dictionary<int, object> temp = new Dictionary<int, object>();
                for (int i = 0; i < ncol; i++)
                    temp.Add(i, reader.GetValue(i));
                result.Add(temp);
            }
            return result;
        }

        /// <summary>
        /// GetOrdinal returns the first column with a given name, and Dictionary.Add throws on a
        /// repeated name, so a result with duplicate column names fails here. For example, columns
        /// [ID, QTA] and a row (7, 3) give {ID: 7, QTA: 3}.
        /// </summary>
        private static List<Dictionary<string, object>> GetDatiByColumnName(DbDataReader reader, List<string> columns)
        {
            List<Dictionary<string, object>> result = new List<Dictionary<string, object>>();
            while (reader.Read())
            {
                Dictionary<string, object> temp = new Dictionary<string, object>();
                foreach (string colonna in columns)
                    temp.Add(colonna, reader.GetValue(reader.GetOrdinal(colonna)));
                result.Add(temp);
            }
            return result;
        }

        /// <summary>
        /// TOP(0) returns no rows but still carries the table's column schema, so this lists
        /// columns even for an empty table. tableName is formatted into the SQL unchanged.
        /// </summary>
        public List<string> GetColumnsByTableName(DbConnection Conn, string tableName)
        {
            return GetColumnsByQuery(Conn, string.Format("SELECT TOP(0) * FROM {0}", tableName));
        }

        /// <summary>
        /// Disposes the reader before returning, having read only the schema and never a row.
        /// </summary>
        public List<string> GetColumnsByQuery(DbConnection Conn, string sql)
        {
            using (DbDataReader reader = ExecuteReader(Conn, sql))
                return Columns(reader);
        }
    }
}
