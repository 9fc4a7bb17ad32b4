/*
 * Data-access class that runs a stored procedure on a connection wrapped from the session's
 * connection provider and copies the whole result set into memory. LoadDisbaByStoredProcedure
 * binds five fixed parameters plus an optional date. It reads the column names once from the
 * reader's schema table, then builds one dictionary per row keyed by those names. Its metadata
 * name comes from the business class's constant, so both classes report the same value.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Diagnostics.CodeAnalysis;
	using System.Linq;
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.BusinessObjects;
    using System.Data;

    /// <summary>
    /// Acesso ai Dati di AnagraficaDistintaBasePDBiz.
    /// </summary>
    public class AnagraficaDistintaBasePDBizDal : BaseDal<AnagraficaDistintaBasePD, AnagraficaDistintaBasePD.AnagraficaDistintaBasePDKey, AnagraficaDistintaBasePDSet>
	{
        internal List<Dictionary<string, object>> LoadDisbaByStoredProcedure(int ditta, string codiceArticolo, string varianteArticolo, long tipoDB, string codiceDB, DateTime? dataValidita = default(DateTime?))
        {
            var connectionProvider = SolraDex.AlyCE.Services.FrameworkServices.Session.ConnectionProvider;
            // Disposing the wrapper at the end of this block also happens when the method returns
            // from inside it or throws.
            using (var wrapped = connectionProvider.Wrap())
            {
                IDbConnection conn = wrapped.Connection;

                IDbCommand cmd = conn.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "SPSE_LOADDISBA_104";

                IDataParameter p = cmd.CreateParameter();
                p.ParameterName = "@PD95_DITTA_CG18";
                p.Value = ditta;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "@PD95_CODART_MG66";
                p.Value = codiceArticolo;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "@PD95_OPZIONE";
                p.Value = varianteArticolo;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "@PD95_TIPO_DISTINTA";
                p.Value = tipoDB;
                cmd.Parameters.Add(p);

                p = cmd.CreateParameter();
                p.ParameterName = "@PD95_CODICE_DB";
                p.Value = codiceDB;
                cmd.Parameters.Add(p);

                // The date parameter is added only when the caller supplies one; otherwise the
                // procedure is called with five parameters.
                if (dataValidita.HasValue)
                {
                    p = cmd.CreateParameter();
                    p.ParameterName = "@DATA_VALIDITA";
                    p.Value = dataValidita.Value;
                    cmd.Parameters.Add(p);
                }

                using (IDataReader ris = cmd.ExecuteReader())
                {
                    List<string> campiResult = new List<string>();
                    // GetSchemaTable yields one row per result column. If it returns null the name
                    // list stays empty and every row becomes an empty dictionary, so three result
                    // rows give three empty dictionaries.
                    var dt = ris.GetSchemaTable();
                    if (dt != null)
                    {
                        foreach (var row in dt.Rows.OfType<DataRow>())
                        {
                            campiResult.Add(row.Field<string>("ColumnName"));
                        }
                    }

                    List<Dictionary<string, object>> result = new List<Dictionary<string, object>>();
                    while (ris.Read())
                    {
                        Dictionary<string, object> row = new Dictionary<string, object>();
                        foreach (string field in campiResult)
                        {
                            // GetValue returns DBNull.Value, not null, for database nulls; Add
                            // throws ArgumentException if two result columns share a name.
                            row.Add(field, ris.GetValue(ris.GetOrdinal(field)));
                        }
                        result.Add(row);
                    }

                    // Returning inside both using blocks closes the reader, then the wrapper,
                    // before the caller gets the list; a result with no rows gives an empty list.
                    return result;
                }
            }
        }

        /// <summary>
        /// Gets the Biz.
        /// </summary>
        protected override string MetaDataBizName
        {
			get
			{
				return AnagraficaDistintaBasePDBiz.Informations.BizName;
			}
		}
	}
}
