/*
 * Draws the next document number from a stored procedure for the current company and the given
 * year, sezionale, numbering type and date. For types 901 and 902 it then checks whether a
 * CG44_CLIFOR row already uses that number for the company. If one does, it calls the procedure
 * again on the same connection until a number with no such row comes back. Any other type is
 * rejected after the first procedure call, and the result is a decimal with no fractional part.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Services;
	using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Dal.Neo;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.AlyCE.MetaData.Attributes;

	// lasciare, per mantenere il clone al posto del padre
	public class NumerazioneCOBizDal : SolraDex.AlyCE.Dal.BaseDal
		<SolraDex.Alyante.CO_TabelleModulo.NumerazioneCO, SolraDex.Alyante.CO_TabelleModulo.NumerazioneCO.NumerazioneCOKey, SolraDex.Alyante.CO_TabelleModulo.NumerazioneCOSet>
	{
        protected override string MetaDataBizName
        {
            get { return "NumerazioneCOBiz"; }
        }

        /// <summary>
        /// B113337: comunicazione dati Spesometro - Super integrazione - Valori multipli Iva - Skeda Iva
        /// La stored per ottenere il numero utilizzata da Alyante non garantisce la salvaguardia dei progressivi.
        /// Inoltre questo nuova chiamata permette di ottenere anche il numero di cliente lavoro/fornitore a partire
        /// dalla numerazione scaduta
        /// </summary>
        /// <returns></returns>
        internal decimal SaveAndGetNextAvailableNumber(SaveAndGetNextAvailableNumberParams @params)
        {
            // The parameter object supplies the year, sezionale, type and date, so null is refused
            // before a connection is opened.
            if (@params == null) throw new ArgumentNullException("@params");
            // Set on every pass by the 901/902 branch; true means the number just drawn is already
            // used and another must be drawn.
            bool clifor_check = false; 
            decimal newDocNumber = 0;

            // One wrapped connection serves every procedure call and lookup in the loop; only the
            // commands are created and disposed on each pass.
            using (IWrappedConnectionProvider wc = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                do
                {
                    using (IDbCommand command = wc.Connection.CreateCommand())
                    {
                        command.CommandType = CommandType.StoredProcedure;
                        command.CommandText = "SPCO_GETNUMDOC";

                        IDbDataParameter dittaParam = command.CreateParameter();
                        dittaParam.ParameterName = "@DITTA";
                        // The company code comes from the session, not from @params, so numbers
                        // are always drawn for the current company.
                        dittaParam.Value = FrameworkServices.SessionData.AziendaCorrente.Codice;
                        dittaParam.Direction = ParameterDirection.Input;
                        command.Parameters.Add(dittaParam);

                        IDbDataParameter annoParam = command.CreateParameter();
                        annoParam.ParameterName = "@ANNO";
                        annoParam.Value = @params.Anno;
                        annoParam.Direction = ParameterDirection.Input;
                        command.Parameters.Add(annoParam);

                        IDbDataParameter sezParam = command.CreateParameter();
                        sezParam.ParameterName = "@SEZIONALE";
                        sezParam.Value = @params.Sezionale;
                        sezParam.Direction = ParameterDirection.Input;
                        command.Parameters.Add(sezParam);

                        IDbDataParameter tipParam = command.CreateParameter();
                        tipParam.ParameterName = "@TIPO_DOCUMENTO";
                        tipParam.Value = @params.TipoNumerazione;
                        tipParam.Direction = ParameterDirection.Input;
                        command.Parameters.Add(tipParam);

                        IDbDataParameter dataParam = command.CreateParameter();
                        dataParam.ParameterName = "@DATA_DOCUMENTO_AGG";
                        dataParam.Value = @params.Data;
                        dataParam.Direction = ParameterDirection.Input;
                        command.Parameters.Add(dataParam);

                        IDbDataParameter resultParam = command.CreateParameter();
                        resultParam.ParameterName = "@NUMERO_DOCUMENTO";
                        // Output parameters need their type, precision and scale declared up
                        // front; precision 7 with scale 0 allows whole numbers up to 9,999,999.
                        resultParam.DbType = DbType.Decimal;
                        resultParam.Precision = 7;
                        resultParam.Scale = 0;
                        resultParam.Direction = ParameterDirection.Output;
                        command.Parameters.Add(resultParam);

                        IDbDataParameter resultIntParam = command.CreateParameter();
                        resultIntParam.ParameterName = "@TIPO_DOCUMENTO_RIFERIMENTO";
                        resultIntParam.DbType = DbType.Decimal;
                        resultIntParam.Precision = 3;
                        resultIntParam.Scale = 0;
                        resultIntParam.Direction = ParameterDirection.Output;
                        command.Parameters.Add(resultIntParam);

                        IDbDataParameter resultParam1 = command.CreateParameter();
                        resultParam1.ParameterName = "@RETURN_VALUE";
                        // ReturnValue carries the procedure's RETURN status, and any value other
                        // than 0 is treated as failure below.
                        resultParam1.Direction = ParameterDirection.ReturnValue;
                        resultParam1.DbType = DbType.Int32;
                        resultParam1.Precision = 2;
                        resultParam1.Scale = 0;
                        command.Parameters.Add(resultParam1);

                        command.ExecuteNonQuery();
                        // A nonzero status throws DalException and leaves the loop, so no number
                        // is returned for that call.
                        if (Convert.ToDecimal(resultParam1.Value) != 0m)
                            throw new DalException("Esecuzione stored procedure SPCO_GETNUMDOC terminata con errori");
                        // Overwrites the number from any previous pass; the last value drawn is
                        // the one the method returns.
                        newDocNumber = Convert.ToDecimal(resultParam.Value);
                    }

                    // The type check runs after the procedure has already been called once,
                    // whatever the type.
                    switch (@params.TipoNumerazione)
                    {
                        case 901:
                        case 902:
                            // Verifico se è stato trovato un cliente/fornitore con questo numero
                            using (IDbCommand command = wc.Connection.CreateCommand())
                            {
                                command.CommandType = CommandType.Text;
                                // Looks for any existing row with this number for the current
                                // company and the matching CG44_TIPOCF value; TOP 1 is enough
                                // because only existence is tested.
                                command.CommandText = "SELECT TOP 1 * FROM CG44_CLIFOR WHERE CG44_DITTA_CG18 = @ditta AND CG44_CLIFOR = @clifor AND CG44_TIPOCF = @tipocf";

                                IDbDataParameter dittaParam = command.CreateParameter();
                                dittaParam.ParameterName = "@ditta";
                                dittaParam.Value = FrameworkServices.SessionData.AziendaCorrente.Codice;
                                dittaParam.Direction = ParameterDirection.Input;
                                command.Parameters.Add(dittaParam);

                                IDbDataParameter clifortParam = command.CreateParameter();
                                clifortParam.ParameterName = "@clifor";
                                clifortParam.Value = newDocNumber;
                                clifortParam.Direction = ParameterDirection.Input;
                                command.Parameters.Add(clifortParam);

                                IDbDataParameter tipocfParam = command.CreateParameter();
                                tipocfParam.ParameterName = "@tipocf";
                                // Type 902 checks CG44_TIPOCF = 1 and type 901 checks 0. For
                                // example, a 901 draw of 150 is tested against rows with
                                // CG44_CLIFOR 150 and CG44_TIPOCF 0.
                                tipocfParam.Value = @params.TipoNumerazione == 902 ? 1 : 0;
                                tipocfParam.Direction = ParameterDirection.Input;
                                command.Parameters.Add(tipocfParam);

                                using (IDataReader reader = command.ExecuteReader())
                                {
                                    // Read() returns true when at least one row came back. For
                                    // example, if 150 is found, the loop calls the procedure
                                    // again, and if that call yields 151 with no matching row, 151
                                    // is returned.
                                    clifor_check = reader.Read();
                                }
                            }
                            break;
                        default:
                            // Throws NotImplementedException for any type other than 901 or 902,
                            // leaving the loop without returning the number already drawn.
                            throw new NotImplementedException(string.Format("Tipo non gestito: {0}", @params.TipoNumerazione));
                    }
                } while (clifor_check == true);
            }

            // Reached only after a pass whose check found no existing row.
            return newDocNumber;
        }
	}
}
