/*
 * Asks a stored procedure for a code, passing a starting code in and reading the procedure's
 * answer back from the same parameter.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Dal.Neo;

	// lasciare, per mantenere il clone al posto del padre
	public class AnagraficaGeneraleCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO, SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, SolraDex.Alyante.CO_TabelleModulo.AnagraficaGeneraleCOSet>
	{
        protected override string MetaDataBizName
        {
            get { return "AnagraficaGeneraleCOBiz"; }
        }

        #region Internal methods

        /// <summary>
        /// Retrieve incremental code to use for anagrafica
        /// </summary>
        /// <returns></returns>
        internal Int32 GetValidCode(int actualCode)
        {
            // The wrapped connection comes from the current session and is disposed when this
            // using block ends, after the inner command is disposed.
            using (IWrappedConnectionProvider wc = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                using (IDbCommand command = wc.Connection.CreateCommand())
                {
                    command.CommandType = CommandType.StoredProcedure;
                    command.CommandText = "SPCO_NUOVOCODICEANAGRAFICA";
                    IDbDataParameter resultCodice = command.CreateParameter();
                    resultCodice.ParameterName = "@CODICE";
                    resultCodice.Value = actualCode;
                    // InputOutput lets one parameter carry actualCode in and the procedure's code
                    // out. No DbType is set, so the provider infers it from the int value.
                    resultCodice.Direction = ParameterDirection.InputOutput;
                    command.Parameters.Add(resultCodice);

                    command.ExecuteNonQuery();
                    // This is an unboxing cast, so the procedure must leave a value that boxes as
                    // Int32; a DBNull or any other type there makes the cast throw.
                    return (Int32)resultCodice.Value;
                }
            }
        }

        #endregion
	}
}
