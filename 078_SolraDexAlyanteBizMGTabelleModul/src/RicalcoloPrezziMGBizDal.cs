/*
 * Computes a price for one article by calling the SPMG_PRIORPRSC stored procedure and copying its
 * outputs into a RicalcoloPrezziMG result. RicalcoloPrezzi wraps the session connection and builds
 * one command. The command holds a return-value parameter, a block of input parameters read from
 * RicalcoloPrezziParams and a much larger block of output parameters, and it runs through
 * ExecuteNonQuery. A nonzero return code aborts with an exception. Otherwise each output is read
 * back, with DBNull turned into null and other values converted to decimal, string or DateTime.
 * The only state is the per-call command and its parameter objects, which are created, executed
 * and read in that order within one call.
 */
using System;
using System.Data;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	/// <summary>
	/// Data-access class for the RicalcoloPrezziMG entity, built on BaseDal with its key and set
	/// types. Besides the metadata name it adds one operation, RicalcoloPrezzi. The shown code of
	/// that operation calls none of the base class's members. It goes straight to a stored
	/// procedure through the session's connection provider and builds the result by hand.
	/// </summary>
	public class RicalcoloPrezziMGBizDal : BaseDal<RicalcoloPrezziMG, RicalcoloPrezziMG.RicalcoloPrezziMGKey, RicalcoloPrezziMGSet>
    {
        /// <summary>
        /// Supplies the business-metadata name to the base class. The value is a fixed literal, not
        /// derived from the type name, so renaming the class does not change it. Changing the
        /// literal changes the name the base class receives for every instance.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "RicalcoloPrezziMGBiz"; }
        }

        public RicalcoloPrezziMG RicalcoloPrezzi(RicalcoloPrezziParams @params)
        {
            // Created first but filled only after a successful run, so an exception anywhere below
            // leaves this object unreturned. A caller that receives it knows the return code was
            // 0.
            RicalcoloPrezziMG res = new RicalcoloPrezziMG();
            // The using block ties the wrapped provider to this call. It is disposed when the
            // block ends, after the last output has been read, or as soon as any step inside
            // throws. All parameter creation, execution and reading happen inside the block.
            using (IWrappedConnectionProvider cp = FrameworkServices.Session.ConnectionProvider.Wrap())
            {
                // No Open call is made in this method, so the connection exposed by the wrapper
                // has to be open by the time ExecuteNonQuery runs. A closed connection makes that
                // call throw.
                IDbConnection conn = cp.Connection;
                // CreateCommand binds the command to this connection. Every parameter below is
                // created from this command, so all of them come from the same provider and share
                // its type handling.
                IDbCommand cmd = conn.CreateCommand();
                // StoredProcedure makes CommandText a procedure name rather than SQL text. The
                // provider builds the call from that name plus the parameter collection, which is
                // also what allows a ReturnValue parameter to capture the procedure's integer
                // result.
                cmd.CommandType = CommandType.StoredProcedure;
                // Only the procedure name goes into CommandText. Every input travels in a
                // parameter object, and none is concatenated into the text.
                cmd.CommandText = "SPMG_PRIORPRSC";
                //Parametro: RETURN_VALUE
                IDbDataParameter p_RETURN_VALUE = cmd.CreateParameter();
                p_RETURN_VALUE.ParameterName = "@RETURN_VALUE";
                // A ReturnValue parameter receives the integer the procedure returns. It is
                // checked right after execution, and any value other than 0 is treated as failure
                // before any output is looked at.
                p_RETURN_VALUE.Direction = ParameterDirection.ReturnValue;
                // Int32 matches the integer return code. The check after execution converts it
                // with Convert.ToInt32 before comparing it with 0.
                p_RETURN_VALUE.DbType = DbType.Int32;
                cmd.Parameters.Add(p_RETURN_VALUE);
                //Parametro: DITTA
                IDbDataParameter p_DITTA = cmd.CreateParameter();
                p_DITTA.ParameterName = "@DITTA";
                // Ditta is copied with no null test and no DbType, so the provider infers the type
                // from the runtime value. Unlike the optional inputs further down, it is always
                // sent with whatever @params holds at call time.
                p_DITTA.Value = @params.Ditta;
                cmd.Parameters.Add(p_DITTA);
                //Parametro: DATA_ELABORAZIONE
                IDbDataParameter p_DATA_ELABORAZIONE = cmd.CreateParameter();
                p_DATA_ELABORAZIONE.ParameterName = "@DATA_ELABORAZIONE";
                // DataElaborazione is nullable but read through .Value, which makes it a required
                // input. If it has no value, .Value throws InvalidOperationException on this line
                // and the procedure is never called.
                p_DATA_ELABORAZIONE.Value = @params.DataElaborazione.Value;
                cmd.Parameters.Add(p_DATA_ELABORAZIONE);
                //Parametro: INUSO_ADECORRERE
                IDbDataParameter p_INUSO_ADECORRERE = cmd.CreateParameter();
                p_INUSO_ADECORRERE.ParameterName = "@INUSO_ADECORRERE";
                // InUsoADecorrere, and PrioritaPrezziProvvigioni in the next block, are copied
                // without a null test, like Ditta. Both are always sent with their current values.
                p_INUSO_ADECORRERE.Value = @params.InUsoADecorrere;
                cmd.Parameters.Add(p_INUSO_ADECORRERE);
                //Parametro: PRIORITA_PREZZI_PROVVIGIONI
                IDbDataParameter p_PRIORITA_PREZZI_PROVVIGIONI = cmd.CreateParameter();
                p_PRIORITA_PREZZI_PROVVIGIONI.ParameterName = "@PRIORITA_PREZZI_PROVVIGIONI";
                p_PRIORITA_PREZZI_PROVVIGIONI.Value = @params.PrioritaPrezziProvvigioni;
                cmd.Parameters.Add(p_PRIORITA_PREZZI_PROVVIGIONI);
                //Parametro: CODICE_ARTICOLO
                IDbDataParameter p_CODICE_ARTICOLO = cmd.CreateParameter();
                p_CODICE_ARTICOLO.ParameterName = "@CODICE_ARTICOLO";
                // Optional reference-type inputs follow one rule: a null property is sent as
                // DBNull.Value, the ADO.NET value for SQL NULL, and any non-null value is sent
                // unchanged. For example, CodiceArticolo = null reaches the procedure as NULL,
                // while a set code reaches it as the same string.
                if (@params.CodiceArticolo != null)
                {
                    p_CODICE_ARTICOLO.Value = @params.CodiceArticolo;
                }
                else
                {
                    p_CODICE_ARTICOLO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_CODICE_ARTICOLO);
                //Parametro: VARIANTE_ARTICOLO
                IDbDataParameter p_VARIANTE_ARTICOLO = cmd.CreateParameter();
                p_VARIANTE_ARTICOLO.ParameterName = "@VARIANTE_ARTICOLO";
                // VarianteArticolo is optional in the same way, and its test is independent of
                // CodiceArticolo's. A variant can be sent with a null article code and vice versa;
                // each side becomes NULL on its own.
                if (@params.VarianteArticolo != null)
                {
                    p_VARIANTE_ARTICOLO.Value = @params.VarianteArticolo;
                }
                else
                {
                    p_VARIANTE_ARTICOLO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_VARIANTE_ARTICOLO);
                //Parametro: TIPO_CLIENTE_FORNITORE
                IDbDataParameter p_TIPO_CLIENTE_FORNITORE = cmd.CreateParameter();
                p_TIPO_CLIENTE_FORNITORE.ParameterName = "@TIPO_CLIENTE_FORNITORE";
                // TipoClienteFornitore is sent without a null test, while CodiceClienteFornitore
                // below is optional. The type is therefore always supplied, even when no specific
                // code is given.
                p_TIPO_CLIENTE_FORNITORE.Value = @params.TipoClienteFornitore;
                cmd.Parameters.Add(p_TIPO_CLIENTE_FORNITORE);
                //Parametro: CODICE_CLIENTE_FORNITORE
                IDbDataParameter p_CODICE_CLIENTE_FORNITORE = cmd.CreateParameter();
                p_CODICE_CLIENTE_FORNITORE.ParameterName = "@CODICE_CLIENTE_FORNITORE";
                // Nullable value-type inputs use HasValue instead of a null comparison. When
                // HasValue is false, DBNull.Value is sent; when it is true, the unwrapped .Value
                // is sent. .Value is only read after HasValue has confirmed it exists, so this
                // path cannot throw the way DataElaborazione can.
                if (@params.CodiceClienteFornitore.HasValue)
                {
                    p_CODICE_CLIENTE_FORNITORE.Value = @params.CodiceClienteFornitore.Value;
                }
                else
                {
                    p_CODICE_CLIENTE_FORNITORE.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_CODICE_CLIENTE_FORNITORE);
                //Parametro: DESTINATARIO
                IDbDataParameter p_DESTINATARIO = cmd.CreateParameter();
                p_DESTINATARIO.ParameterName = "@DESTINATARIO";
                // Destinatario follows the reference-type rule: null becomes SQL NULL. No trimming
                // or validation happens here, and any non-null value goes through exactly as it is
                // stored in @params.
                if (@params.Destinatario != null)
                {
                    p_DESTINATARIO.Value = @params.Destinatario;
                }
                else
                {
                    p_DESTINATARIO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_DESTINATARIO);
                //Parametro: CODICE_ARTICOLOCF
                IDbDataParameter p_CODICE_ARTICOLOCF = cmd.CreateParameter();
                p_CODICE_ARTICOLOCF.ParameterName = "@CODICE_ARTICOLOCF";
                // CodiceArticoloCF is mapped separately from CodiceArticolo. Both may be set, both
                // may be null, or either may be set alone, and each null is turned into NULL on
                // its own.
                if (@params.CodiceArticoloCF != null)
                {
                    p_CODICE_ARTICOLOCF.Value = @params.CodiceArticoloCF;
                }
                else
                {
                    p_CODICE_ARTICOLOCF.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_CODICE_ARTICOLOCF);
                //Parametro: NUMERO_LISTINO
                IDbDataParameter p_NUMERO_LISTINO = cmd.CreateParameter();
                p_NUMERO_LISTINO.ParameterName = "@NUMERO_LISTINO";
                // NumeroListino is optional; with no value the procedure receives NULL for
                // @NUMERO_LISTINO. The list numbers coming back are read from
                // @NUMERO_LISTINO_UTILIZZATO and @NUMLIST, so this input is never copied into the
                // result.
                if (@params.NumeroListino.HasValue)
                {
                    p_NUMERO_LISTINO.Value = @params.NumeroListino.Value;
                }
                else
                {
                    p_NUMERO_LISTINO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_NUMERO_LISTINO);
                //Parametro: CODICE_VALUTA
                IDbDataParameter p_CODICE_VALUTA = cmd.CreateParameter();
                p_CODICE_VALUTA.ParameterName = "@CODICE_VALUTA";
                // CodiceValuta is always sent as given, while Cambio below is optional. A missing
                // Cambio is sent as NULL, not as 0, so the procedure receives a distinct value for
                // "not supplied".
                p_CODICE_VALUTA.Value = @params.CodiceValuta;
                cmd.Parameters.Add(p_CODICE_VALUTA);
                //Parametro: CAMBIO
                IDbDataParameter p_CAMBIO = cmd.CreateParameter();
                p_CAMBIO.ParameterName = "@CAMBIO";
                if (@params.Cambio.HasValue)
                {
                    p_CAMBIO.Value = @params.Cambio.Value;
                }
                else
                {
                    p_CAMBIO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_CAMBIO);
                //Parametro: DEPOSITO
                IDbDataParameter p_DEPOSITO = cmd.CreateParameter();
                p_DEPOSITO.ParameterName = "@DEPOSITO";
                // Deposito uses the reference-type rule. With no deposit set, @DEPOSITO is NULL,
                // and no default is filled in on this side.
                if (@params.Deposito != null)
                {
                    p_DEPOSITO.Value = @params.Deposito;
                }
                else
                {
                    p_DEPOSITO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_DEPOSITO);
                //Parametro: QUANTITA
                IDbDataParameter p_QUANTITA = cmd.CreateParameter();
                p_QUANTITA.ParameterName = "@QUANTITA";
                // Quantita, Quantita2 and QuantitaCF are three separate optional quantities, each
                // mapped on its own. For example, Quantita = 5 with Quantita2 and QuantitaCF unset
                // sends 5, NULL and NULL.
                if (@params.Quantita.HasValue)
                {
                    p_QUANTITA.Value = @params.Quantita.Value;
                }
                else
                {
                    p_QUANTITA.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_QUANTITA);
                //Parametro: QUANTITA2
                IDbDataParameter p_QUANTITA2 = cmd.CreateParameter();
                p_QUANTITA2.ParameterName = "@QUANTITA2";
                if (@params.Quantita2.HasValue)
                {
                    p_QUANTITA2.Value = @params.Quantita2.Value;
                }
                else
                {
                    p_QUANTITA2.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_QUANTITA2);
                //Parametro: QUANTITACF
                IDbDataParameter p_QUANTITACF = cmd.CreateParameter();
                p_QUANTITACF.ParameterName = "@QUANTITACF";
                if (@params.QuantitaCF.HasValue)
                {
                    p_QUANTITACF.Value = @params.QuantitaCF.Value;
                }
                else
                {
                    p_QUANTITACF.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_QUANTITACF);
                //Parametro: TIPO_QTA
                IDbDataParameter p_TIPO_QTA = cmd.CreateParameter();
                p_TIPO_QTA.ParameterName = "@TIPO_QTA";
                // The property is TipoQuantita but the procedure parameter is @TIPO_QTA. Property
                // and parameter names differ here and in several outputs, so matching must go by
                // the ParameterName strings, not by property names.
                if (@params.TipoQuantita.HasValue)
                {
                    p_TIPO_QTA.Value = @params.TipoQuantita.Value;
                }
                else
                {
                    p_TIPO_QTA.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_TIPO_QTA);
                //Parametro: CODICE_FASE
                IDbDataParameter p_CODICE_FASE = cmd.CreateParameter();
                p_CODICE_FASE.ParameterName = "@CODICE_FASE";
                // CodiceFase is a nullable value: HasValue false sends NULL, and otherwise the
                // unwrapped value is sent.
                if (@params.CodiceFase.HasValue)
                {
                    p_CODICE_FASE.Value = @params.CodiceFase.Value;
                }
                else
                {
                    p_CODICE_FASE.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_CODICE_FASE);
                //Parametro: QUANTITA_CLAV
                IDbDataParameter p_QUANTITA_CLAV = cmd.CreateParameter();
                p_QUANTITA_CLAV.ParameterName = "@QUANTITA_CLAV";
                // QuantitaContoLavoro feeds @QUANTITA_CLAV, and TempoLavorazione in the next block
                // feeds @TEMPO_LAVORAZIONE. Both are copied without a null test, unlike the
                // optional quantities above, so they are always part of the call with their
                // current values.
                p_QUANTITA_CLAV.Value = @params.QuantitaContoLavoro;
                cmd.Parameters.Add(p_QUANTITA_CLAV);
                //Parametro: TEMPO_LAVORAZIONE
                IDbDataParameter p_TEMPO_LAVORAZIONE = cmd.CreateParameter();
                p_TEMPO_LAVORAZIONE.ParameterName = "@TEMPO_LAVORAZIONE";
                p_TEMPO_LAVORAZIONE.Value = @params.TempoLavorazione;
                cmd.Parameters.Add(p_TEMPO_LAVORAZIONE);
                //Parametro: TIPO_LISTINO_FISSO
                IDbDataParameter p_TIPO_LISTINO_FISSO = cmd.CreateParameter();
                p_TIPO_LISTINO_FISSO.ParameterName = "@TIPO_LISTINO_FISSO";
                // TipoListinoFisso is optional and becomes NULL when it has no value. It is mapped
                // independently of NumeroListino.
                if (@params.TipoListinoFisso.HasValue)
                {
                    p_TIPO_LISTINO_FISSO.Value = @params.TipoListinoFisso.Value;
                }
                else
                {
                    p_TIPO_LISTINO_FISSO.Value = DBNull.Value;
                }
                cmd.Parameters.Add(p_TIPO_LISTINO_FISSO);
                //Parametro: TUTTI_GLI_SCAGLIONI
                IDbDataParameter p_TUTTI_GLI_SCAGLIONI = cmd.CreateParameter();
                p_TUTTI_GLI_SCAGLIONI.ParameterName = "@TUTTI_GLI_SCAGLIONI";
                // TuttiGliScaglioni is passed as-is with no null test, and so is OmettiResultSet
                // in the next block.
                p_TUTTI_GLI_SCAGLIONI.Value = @params.TuttiGliScaglioni;
                cmd.Parameters.Add(p_TUTTI_GLI_SCAGLIONI);
                //Parametro: OMETTI_RESULTSET
                IDbDataParameter p_OMETTI_RESULTSET = cmd.CreateParameter();
                p_OMETTI_RESULTSET.ParameterName = "@OMETTI_RESULTSET";
                // Whatever OmettiResultSet requests of the procedure, ExecuteNonQuery below reads
                // no rows. Any result set the procedure produces is left unconsumed by this
                // method, and only output parameters reach the result.
                p_OMETTI_RESULTSET.Value = @params.OmettiResultSet;
                cmd.Parameters.Add(p_OMETTI_RESULTSET);
                //Parametro: TIPO_LISTINO_ELABORATO
                IDbDataParameter p_TIPO_LISTINO_ELABORATO = cmd.CreateParameter();
                p_TIPO_LISTINO_ELABORATO.ParameterName = "@TIPO_LISTINO_ELABORATO";
                // From here on, every parameter is Output: the procedure writes it and this method
                // reads it only after ExecuteNonQuery. DbType, Precision and Scale describe the
                // expected SQL decimal, so the provider knows the shape of the value it will
                // receive.
                p_TIPO_LISTINO_ELABORATO.Direction = ParameterDirection.Output;
                p_TIPO_LISTINO_ELABORATO.DbType = DbType.Decimal;
                // Precision 2 with Scale 0 allows whole numbers from -99 to 99. This is the only
                // output that is later read without a DBNull test.
                p_TIPO_LISTINO_ELABORATO.Precision = 2;
                p_TIPO_LISTINO_ELABORATO.Scale = 0;
                cmd.Parameters.Add(p_TIPO_LISTINO_ELABORATO);
                //Parametro: NUMERO_LISTINO_UTILIZZATO
                IDbDataParameter p_NUMERO_LISTINO_UTILIZZATO = cmd.CreateParameter();
                p_NUMERO_LISTINO_UTILIZZATO.ParameterName = "@NUMERO_LISTINO_UTILIZZATO";
                p_NUMERO_LISTINO_UTILIZZATO.Direction = ParameterDirection.Output;
                p_NUMERO_LISTINO_UTILIZZATO.DbType = DbType.Decimal;
                // Precision 3 with Scale 0 holds whole numbers up to 999 in magnitude. @NUMLIST
                // further down uses the same shape.
                p_NUMERO_LISTINO_UTILIZZATO.Precision = 3;
                p_NUMERO_LISTINO_UTILIZZATO.Scale = 0;
                cmd.Parameters.Add(p_NUMERO_LISTINO_UTILIZZATO);
                //Parametro: UNITA_MISURA
                IDbDataParameter p_UNITA_MISURA = cmd.CreateParameter();
                p_UNITA_MISURA.ParameterName = "@UNITA_MISURA";
                p_UNITA_MISURA.Direction = ParameterDirection.Output;
                p_UNITA_MISURA.DbType = DbType.Decimal;
                // Declared as a two-digit whole decimal (up to 99) and read back into
                // res.UnitaMisura as a decimal. It is not the three-character string @UMCF
                // declared further down.
                p_UNITA_MISURA.Precision = 2;
                p_UNITA_MISURA.Scale = 0;
                cmd.Parameters.Add(p_UNITA_MISURA);
                //Parametro: PREZZO_IVA_COMPRESA
                IDbDataParameter p_PREZZO_IVA_COMPRESA = cmd.CreateParameter();
                p_PREZZO_IVA_COMPRESA.ParameterName = "@PREZZO_IVA_COMPRESA";
                p_PREZZO_IVA_COMPRESA.Direction = ParameterDirection.Output;
                p_PREZZO_IVA_COMPRESA.DbType = DbType.Decimal;
                // Precision 17 with Scale 6 leaves 11 digits before the point and 6 after, so the
                // largest value is 99999999999.999999. The price, amount, BVM_BASE, BVM_VARIANTE
                // and COSTOAGG outputs all use this shape.
                p_PREZZO_IVA_COMPRESA.Precision = 17;
                p_PREZZO_IVA_COMPRESA.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_IVA_COMPRESA);
                //Parametro: PREZZO_LORDO
                IDbDataParameter p_PREZZO_LORDO = cmd.CreateParameter();
                p_PREZZO_LORDO.ParameterName = "@PREZZO_LORDO";
                p_PREZZO_LORDO.Direction = ParameterDirection.Output;
                p_PREZZO_LORDO.DbType = DbType.Decimal;
                // The LORDO outputs come as PREZZO_LORDO, PREZZO_LORDO2 and PREZZO_LORDOCF, all in
                // the 17,6 shape. Each is read back with its own DBNull test, so any one of them
                // may be null while the others carry values.
                p_PREZZO_LORDO.Precision = 17;
                p_PREZZO_LORDO.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_LORDO);
                //Parametro: PREZZO_LORDO2
                IDbDataParameter p_PREZZO_LORDO2 = cmd.CreateParameter();
                p_PREZZO_LORDO2.ParameterName = "@PREZZO_LORDO2";
                p_PREZZO_LORDO2.Direction = ParameterDirection.Output;
                p_PREZZO_LORDO2.DbType = DbType.Decimal;
                p_PREZZO_LORDO2.Precision = 17;
                p_PREZZO_LORDO2.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_LORDO2);
                //Parametro: PREZZO_LORDOCF
                IDbDataParameter p_PREZZO_LORDOCF = cmd.CreateParameter();
                p_PREZZO_LORDOCF.ParameterName = "@PREZZO_LORDOCF";
                p_PREZZO_LORDOCF.Direction = ParameterDirection.Output;
                p_PREZZO_LORDOCF.DbType = DbType.Decimal;
                p_PREZZO_LORDOCF.Precision = 17;
                p_PREZZO_LORDOCF.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_LORDOCF);
                //Parametro: SCONTO1
                IDbDataParameter p_SCONTO1 = cmd.CreateParameter();
                p_SCONTO1.ParameterName = "@SCONTO1";
                p_SCONTO1.Direction = ParameterDirection.Output;
                p_SCONTO1.DbType = DbType.Decimal;
                // Precision 6 with Scale 3 allows values up to 999.999; a value such as 12.5 fits
                // as 12.500. SCONTO1 to SCONTO6, the two MAGGIORAZIONE outputs and
                // PERCENTUALE_PROVVIGIONE share this shape.
                p_SCONTO1.Precision = 6;
                p_SCONTO1.Scale = 3;
                cmd.Parameters.Add(p_SCONTO1);
                //Parametro: SCONTO2
                IDbDataParameter p_SCONTO2 = cmd.CreateParameter();
                p_SCONTO2.ParameterName = "@SCONTO2";
                p_SCONTO2.Direction = ParameterDirection.Output;
                p_SCONTO2.DbType = DbType.Decimal;
                p_SCONTO2.Precision = 6;
                p_SCONTO2.Scale = 3;
                cmd.Parameters.Add(p_SCONTO2);
                //Parametro: SCONTO3
                IDbDataParameter p_SCONTO3 = cmd.CreateParameter();
                p_SCONTO3.ParameterName = "@SCONTO3";
                p_SCONTO3.Direction = ParameterDirection.Output;
                p_SCONTO3.DbType = DbType.Decimal;
                p_SCONTO3.Precision = 6;
                p_SCONTO3.Scale = 3;
                cmd.Parameters.Add(p_SCONTO3);
                //Parametro: SCONTO4
                IDbDataParameter p_SCONTO4 = cmd.CreateParameter();
                p_SCONTO4.ParameterName = "@SCONTO4";
                p_SCONTO4.Direction = ParameterDirection.Output;
                p_SCONTO4.DbType = DbType.Decimal;
                p_SCONTO4.Precision = 6;
                p_SCONTO4.Scale = 3;
                cmd.Parameters.Add(p_SCONTO4);
                //Parametro: SCONTO5
                IDbDataParameter p_SCONTO5 = cmd.CreateParameter();
                p_SCONTO5.ParameterName = "@SCONTO5";
                p_SCONTO5.Direction = ParameterDirection.Output;
                p_SCONTO5.DbType = DbType.Decimal;
                p_SCONTO5.Precision = 6;
                p_SCONTO5.Scale = 3;
                cmd.Parameters.Add(p_SCONTO5);
                //Parametro: SCONTO6
                IDbDataParameter p_SCONTO6 = cmd.CreateParameter();
                p_SCONTO6.ParameterName = "@SCONTO6";
                p_SCONTO6.Direction = ParameterDirection.Output;
                p_SCONTO6.DbType = DbType.Decimal;
                p_SCONTO6.Precision = 6;
                p_SCONTO6.Scale = 3;
                cmd.Parameters.Add(p_SCONTO6);
                //Parametro: SCONTO_IMPORTO
                IDbDataParameter p_SCONTO_IMPORTO = cmd.CreateParameter();
                p_SCONTO_IMPORTO.ParameterName = "@SCONTO_IMPORTO";
                p_SCONTO_IMPORTO.Direction = ParameterDirection.Output;
                p_SCONTO_IMPORTO.DbType = DbType.Decimal;
                // SCONTO_IMPORTO uses the 17,6 amount shape instead of the 6,3 shape of SCONTO1 to
                // SCONTO6, so it can carry values far above 999.999.
                p_SCONTO_IMPORTO.Precision = 17;
                p_SCONTO_IMPORTO.Scale = 6;
                cmd.Parameters.Add(p_SCONTO_IMPORTO);
                //Parametro: MAGGIORAZIONE1
                IDbDataParameter p_MAGGIORAZIONE1 = cmd.CreateParameter();
                p_MAGGIORAZIONE1.ParameterName = "@MAGGIORAZIONE1";
                p_MAGGIORAZIONE1.Direction = ParameterDirection.Output;
                p_MAGGIORAZIONE1.DbType = DbType.Decimal;
                p_MAGGIORAZIONE1.Precision = 6;
                p_MAGGIORAZIONE1.Scale = 3;
                cmd.Parameters.Add(p_MAGGIORAZIONE1);
                //Parametro: MAGGIORAZIONE2
                IDbDataParameter p_MAGGIORAZIONE2 = cmd.CreateParameter();
                p_MAGGIORAZIONE2.ParameterName = "@MAGGIORAZIONE2";
                p_MAGGIORAZIONE2.Direction = ParameterDirection.Output;
                p_MAGGIORAZIONE2.DbType = DbType.Decimal;
                p_MAGGIORAZIONE2.Precision = 6;
                p_MAGGIORAZIONE2.Scale = 3;
                cmd.Parameters.Add(p_MAGGIORAZIONE2);
                //Parametro: MAGGIORAZIONE_IMPORTO
                IDbDataParameter p_MAGGIORAZIONE_IMPORTO = cmd.CreateParameter();
                p_MAGGIORAZIONE_IMPORTO.ParameterName = "@MAGGIORAZIONE_IMPORTO";
                p_MAGGIORAZIONE_IMPORTO.Direction = ParameterDirection.Output;
                p_MAGGIORAZIONE_IMPORTO.DbType = DbType.Decimal;
                // MAGGIORAZIONE_IMPORTO pairs with MAGGIORAZIONE1 and MAGGIORAZIONE2 the same way
                // SCONTO_IMPORTO pairs with the SCONTO outputs: a 17,6 amount next to 6,3 values.
                p_MAGGIORAZIONE_IMPORTO.Precision = 17;
                p_MAGGIORAZIONE_IMPORTO.Scale = 6;
                cmd.Parameters.Add(p_MAGGIORAZIONE_IMPORTO);
                //Parametro: PREZZO_NETTO
                IDbDataParameter p_PREZZO_NETTO = cmd.CreateParameter();
                p_PREZZO_NETTO.ParameterName = "@PREZZO_NETTO";
                p_PREZZO_NETTO.Direction = ParameterDirection.Output;
                p_PREZZO_NETTO.DbType = DbType.Decimal;
                // The NETTO outputs mirror the LORDO ones. There are plain, 2 and CF variants, all
                // 17,6, and each maps to its own nullable property on the result.
                p_PREZZO_NETTO.Precision = 17;
                p_PREZZO_NETTO.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_NETTO);
                //Parametro: PREZZO_NETTO2
                IDbDataParameter p_PREZZO_NETTO2 = cmd.CreateParameter();
                p_PREZZO_NETTO2.ParameterName = "@PREZZO_NETTO2";
                p_PREZZO_NETTO2.Direction = ParameterDirection.Output;
                p_PREZZO_NETTO2.DbType = DbType.Decimal;
                p_PREZZO_NETTO2.Precision = 17;
                p_PREZZO_NETTO2.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_NETTO2);
                //Parametro: PREZZO_NETTOCF
                IDbDataParameter p_PREZZO_NETTOCF = cmd.CreateParameter();
                p_PREZZO_NETTOCF.ParameterName = "@PREZZO_NETTOCF";
                p_PREZZO_NETTOCF.Direction = ParameterDirection.Output;
                p_PREZZO_NETTOCF.DbType = DbType.Decimal;
                p_PREZZO_NETTOCF.Precision = 17;
                p_PREZZO_NETTOCF.Scale = 6;
                cmd.Parameters.Add(p_PREZZO_NETTOCF);
                //Parametro: AGGIORNAMENTO_PREZZO
                IDbDataParameter p_AGGIORNAMENTO_PREZZO = cmd.CreateParameter();
                p_AGGIORNAMENTO_PREZZO.ParameterName = "@AGGIORNAMENTO_PREZZO";
                p_AGGIORNAMENTO_PREZZO.Direction = ParameterDirection.Output;
                p_AGGIORNAMENTO_PREZZO.DbType = DbType.Decimal;
                // AGGIORNAMENTO_PREZZO is a two-digit whole number, at most 99, and is read back
                // as a nullable decimal.
                p_AGGIORNAMENTO_PREZZO.Precision = 2;
                p_AGGIORNAMENTO_PREZZO.Scale = 0;
                cmd.Parameters.Add(p_AGGIORNAMENTO_PREZZO);
                //Parametro: PERCENTUALE_RICDELTA
                IDbDataParameter p_PERCENTUALE_RICDELTA = cmd.CreateParameter();
                p_PERCENTUALE_RICDELTA.ParameterName = "@PERCENTUALE_RICDELTA";
                p_PERCENTUALE_RICDELTA.Direction = ParameterDirection.Output;
                p_PERCENTUALE_RICDELTA.DbType = DbType.Decimal;
                // Precision 7 with Scale 3 is one integer digit wider than the SCONTO shape, up to
                // 9999.999. The value is read into res.PercentualeRicaricoDelta.
                p_PERCENTUALE_RICDELTA.Precision = 7;
                p_PERCENTUALE_RICDELTA.Scale = 3;
                cmd.Parameters.Add(p_PERCENTUALE_RICDELTA);
                //Parametro: CODICE_CAMPAGNA
                IDbDataParameter p_CODICE_CAMPAGNA = cmd.CreateParameter();
                p_CODICE_CAMPAGNA.ParameterName = "@CODICE_CAMPAGNA";
                p_CODICE_CAMPAGNA.Direction = ParameterDirection.Output;
                p_CODICE_CAMPAGNA.DbType = DbType.String;
                // Output strings need an explicit Size so the provider reserves room for the
                // returned text. Here that is 10 characters; providers that honour Size cut a
                // longer value to it.
                p_CODICE_CAMPAGNA.Size = 10;
                cmd.Parameters.Add(p_CODICE_CAMPAGNA);
                //Parametro: PERCENTUALE_PROVVIGIONE
                IDbDataParameter p_PERCENTUALE_PROVVIGIONE = cmd.CreateParameter();
                p_PERCENTUALE_PROVVIGIONE.ParameterName = "@PERCENTUALE_PROVVIGIONE";
                p_PERCENTUALE_PROVVIGIONE.Direction = ParameterDirection.Output;
                p_PERCENTUALE_PROVVIGIONE.DbType = DbType.Decimal;
                p_PERCENTUALE_PROVVIGIONE.Precision = 6;
                // PERCENTUALE_PROVVIGIONE uses the 6,3 shape (up to 999.999), while its companion
                // IMPORTO_PROVVIGIONE below uses the 17,6 amount shape.
                p_PERCENTUALE_PROVVIGIONE.Scale = 3;
                cmd.Parameters.Add(p_PERCENTUALE_PROVVIGIONE);
                //Parametro: IMPORTO_PROVVIGIONE
                IDbDataParameter p_IMPORTO_PROVVIGIONE = cmd.CreateParameter();
                p_IMPORTO_PROVVIGIONE.ParameterName = "@IMPORTO_PROVVIGIONE";
                p_IMPORTO_PROVVIGIONE.Direction = ParameterDirection.Output;
                p_IMPORTO_PROVVIGIONE.DbType = DbType.Decimal;
                p_IMPORTO_PROVVIGIONE.Precision = 17;
                p_IMPORTO_PROVVIGIONE.Scale = 6;
                cmd.Parameters.Add(p_IMPORTO_PROVVIGIONE);
                //Parametro: TABELLA_PROVVIGIONI_SCONTI
                IDbDataParameter p_TABELLA_PROVVIGIONI_SCONTI = cmd.CreateParameter();
                p_TABELLA_PROVVIGIONI_SCONTI.ParameterName = "@TABELLA_PROVVIGIONI_SCONTI";
                p_TABELLA_PROVVIGIONI_SCONTI.Direction = ParameterDirection.Output;
                p_TABELLA_PROVVIGIONI_SCONTI.DbType = DbType.String;
                // TABELLA_PROVVIGIONI_SCONTI is a string output reserved at 20 characters and read
                // back with Convert.ToString.
                p_TABELLA_PROVVIGIONI_SCONTI.Size = 20;
                cmd.Parameters.Add(p_TABELLA_PROVVIGIONI_SCONTI);
                //Parametro: DATA_CREAZIONE_LISTINO
                IDbDataParameter p_DATA_CREAZIONE_LISTINO = cmd.CreateParameter();
                p_DATA_CREAZIONE_LISTINO.ParameterName = "@DATA_CREAZIONE_LISTINO";
                p_DATA_CREAZIONE_LISTINO.Direction = ParameterDirection.Output;
                // DateTime outputs set neither Precision nor Size. This one and the two other date
                // outputs are read back with Convert.ToDateTime, or as null on DBNull.
                p_DATA_CREAZIONE_LISTINO.DbType = DbType.DateTime;
                cmd.Parameters.Add(p_DATA_CREAZIONE_LISTINO);
                //Parametro: DATA_ULTIMO_AGGIORNAMENTO
                IDbDataParameter p_DATA_ULTIMO_AGGIORNAMENTO = cmd.CreateParameter();
                p_DATA_ULTIMO_AGGIORNAMENTO.ParameterName = "@DATA_ULTIMO_AGGIORNAMENTO";
                p_DATA_ULTIMO_AGGIORNAMENTO.Direction = ParameterDirection.Output;
                p_DATA_ULTIMO_AGGIORNAMENTO.DbType = DbType.DateTime;
                cmd.Parameters.Add(p_DATA_ULTIMO_AGGIORNAMENTO);
                //Parametro: LISTINO_VARIATO
                IDbDataParameter p_LISTINO_VARIATO = cmd.CreateParameter();
                p_LISTINO_VARIATO.ParameterName = "@LISTINO_VARIATO";
                p_LISTINO_VARIATO.Direction = ParameterDirection.Output;
                p_LISTINO_VARIATO.DbType = DbType.Decimal;
                // Precision 1 with Scale 0 holds a single digit, -9 to 9.
                // APPLICAZIONI_PERSONALIZZATE and FLAG_PREZZO_BVM use the same one-digit shape.
                p_LISTINO_VARIATO.Precision = 1;
                p_LISTINO_VARIATO.Scale = 0;
                cmd.Parameters.Add(p_LISTINO_VARIATO);
                //Parametro: TIPO_VARIAZIONE_LISTINO
                IDbDataParameter p_TIPO_VARIAZIONE_LISTINO = cmd.CreateParameter();
                p_TIPO_VARIAZIONE_LISTINO.ParameterName = "@TIPO_VARIAZIONE_LISTINO";
                p_TIPO_VARIAZIONE_LISTINO.Direction = ParameterDirection.Output;
                p_TIPO_VARIAZIONE_LISTINO.DbType = DbType.Decimal;
                // TIPO_VARIAZIONE_LISTINO is a two-digit whole number, read back separately from
                // the one-digit LISTINO_VARIATO above.
                p_TIPO_VARIAZIONE_LISTINO.Precision = 2;
                p_TIPO_VARIAZIONE_LISTINO.Scale = 0;
                cmd.Parameters.Add(p_TIPO_VARIAZIONE_LISTINO);
                //Parametro: DATA_STAMPA_LISTINO
                IDbDataParameter p_DATA_STAMPA_LISTINO = cmd.CreateParameter();
                p_DATA_STAMPA_LISTINO.ParameterName = "@DATA_STAMPA_LISTINO";
                p_DATA_STAMPA_LISTINO.Direction = ParameterDirection.Output;
                p_DATA_STAMPA_LISTINO.DbType = DbType.DateTime;
                cmd.Parameters.Add(p_DATA_STAMPA_LISTINO);
                //Parametro: NUMERO_PAGINA_STAMPA_LISTINO
                IDbDataParameter p_NUMERO_PAGINA_STAMPA_LISTINO = cmd.CreateParameter();
                p_NUMERO_PAGINA_STAMPA_LISTINO.ParameterName = "@NUMERO_PAGINA_STAMPA_LISTINO";
                p_NUMERO_PAGINA_STAMPA_LISTINO.Direction = ParameterDirection.Output;
                p_NUMERO_PAGINA_STAMPA_LISTINO.DbType = DbType.Decimal;
                // Precision 5 with Scale 0 allows whole numbers up to 99999. The value is read
                // into the property spelled NumerPaginaStampaListino.
                p_NUMERO_PAGINA_STAMPA_LISTINO.Precision = 5;
                p_NUMERO_PAGINA_STAMPA_LISTINO.Scale = 0;
                cmd.Parameters.Add(p_NUMERO_PAGINA_STAMPA_LISTINO);
                //Parametro: APPLICAZIONI_PERSONALIZZATE
                IDbDataParameter p_APPLICAZIONI_PERSONALIZZATE = cmd.CreateParameter();
                p_APPLICAZIONI_PERSONALIZZATE.ParameterName = "@APPLICAZIONI_PERSONALIZZATE";
                p_APPLICAZIONI_PERSONALIZZATE.Direction = ParameterDirection.Output;
                p_APPLICAZIONI_PERSONALIZZATE.DbType = DbType.Decimal;
                p_APPLICAZIONI_PERSONALIZZATE.Precision = 1;
                p_APPLICAZIONI_PERSONALIZZATE.Scale = 0;
                cmd.Parameters.Add(p_APPLICAZIONI_PERSONALIZZATE);
                //Parametro: VALORE_LIBERO
                IDbDataParameter p_VALORE_LIBERO = cmd.CreateParameter();
                p_VALORE_LIBERO.ParameterName = "@VALORE_LIBERO";
                p_VALORE_LIBERO.Direction = ParameterDirection.Output;
                p_VALORE_LIBERO.DbType = DbType.Decimal;
                // VALORE_LIBERO uses the 17,6 shape and is read back as a nullable decimal like
                // the price outputs.
                p_VALORE_LIBERO.Precision = 17;
                p_VALORE_LIBERO.Scale = 6;
                cmd.Parameters.Add(p_VALORE_LIBERO);
                //Parametro: NOTE
                IDbDataParameter p_NOTE = cmd.CreateParameter();
                p_NOTE.ParameterName = "@NOTE";
                p_NOTE.Direction = ParameterDirection.Output;
                p_NOTE.DbType = DbType.String;
                // NOTE is the widest string output, reserved at 40 characters.
                p_NOTE.Size = 40;
                cmd.Parameters.Add(p_NOTE);
                //Parametro: FLAG_PREZZO_BVM
                IDbDataParameter p_FLAG_PREZZO_BVM = cmd.CreateParameter();
                p_FLAG_PREZZO_BVM.ParameterName = "@FLAG_PREZZO_BVM";
                p_FLAG_PREZZO_BVM.Direction = ParameterDirection.Output;
                p_FLAG_PREZZO_BVM.DbType = DbType.Decimal;
                p_FLAG_PREZZO_BVM.Precision = 1;
                p_FLAG_PREZZO_BVM.Scale = 0;
                cmd.Parameters.Add(p_FLAG_PREZZO_BVM);
                //Parametro: BVM_BASE
                IDbDataParameter p_BVM_BASE = cmd.CreateParameter();
                p_BVM_BASE.ParameterName = "@BVM_BASE";
                p_BVM_BASE.Direction = ParameterDirection.Output;
                p_BVM_BASE.DbType = DbType.Decimal;
                p_BVM_BASE.Precision = 17;
                p_BVM_BASE.Scale = 6;
                cmd.Parameters.Add(p_BVM_BASE);
                //Parametro: BVM_MOLTIPLICATOREBASE
                IDbDataParameter p_BVM_MOLTIPLICATOREBASE = cmd.CreateParameter();
                p_BVM_MOLTIPLICATOREBASE.ParameterName = "@BVM_MOLTIPLICATOREBASE";
                p_BVM_MOLTIPLICATOREBASE.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATOREBASE.DbType = DbType.Decimal;
                // Precision 12 with Scale 5 gives 7 integer digits and 5 decimals, up to
                // 9999999.99999. Every BVM_MOLTIPLICATORE output, from BASE through 10, uses this
                // shape, while BVM_BASE and every BVM_VARIANTE use 17,6.
                p_BVM_MOLTIPLICATOREBASE.Precision = 12;
                p_BVM_MOLTIPLICATOREBASE.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATOREBASE);
                //Parametro: BVM_VARIANTE1
                IDbDataParameter p_BVM_VARIANTE1 = cmd.CreateParameter();
                p_BVM_VARIANTE1.ParameterName = "@BVM_VARIANTE1";
                p_BVM_VARIANTE1.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE1.DbType = DbType.Decimal;
                // The BVM_VARIANTE and BVM_MOLTIPLICATORE outputs for 1 to 10 are declared in
                // alternating pairs, and the read-back section follows the same order. Adding or
                // removing a pair means changing it in both places.
                p_BVM_VARIANTE1.Precision = 17;
                p_BVM_VARIANTE1.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE1);
                //Parametro: BVM_MOLTIPLICATORE1
                IDbDataParameter p_BVM_MOLTIPLICATORE1 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE1.ParameterName = "@BVM_MOLTIPLICATORE1";
                p_BVM_MOLTIPLICATORE1.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE1.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE1.Precision = 12;
                p_BVM_MOLTIPLICATORE1.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE1);
                //Parametro: BVM_VARIANTE2
                IDbDataParameter p_BVM_VARIANTE2 = cmd.CreateParameter();
                p_BVM_VARIANTE2.ParameterName = "@BVM_VARIANTE2";
                p_BVM_VARIANTE2.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE2.DbType = DbType.Decimal;
                p_BVM_VARIANTE2.Precision = 17;
                p_BVM_VARIANTE2.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE2);
                //Parametro: BVM_MOLTIPLICATORE2
                IDbDataParameter p_BVM_MOLTIPLICATORE2 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE2.ParameterName = "@BVM_MOLTIPLICATORE2";
                p_BVM_MOLTIPLICATORE2.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE2.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE2.Precision = 12;
                p_BVM_MOLTIPLICATORE2.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE2);
                //Parametro: BVM_VARIANTE3
                IDbDataParameter p_BVM_VARIANTE3 = cmd.CreateParameter();
                p_BVM_VARIANTE3.ParameterName = "@BVM_VARIANTE3";
                p_BVM_VARIANTE3.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE3.DbType = DbType.Decimal;
                p_BVM_VARIANTE3.Precision = 17;
                p_BVM_VARIANTE3.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE3);
                //Parametro: BVM_MOLTIPLICATORE3
                IDbDataParameter p_BVM_MOLTIPLICATORE3 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE3.ParameterName = "@BVM_MOLTIPLICATORE3";
                p_BVM_MOLTIPLICATORE3.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE3.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE3.Precision = 12;
                p_BVM_MOLTIPLICATORE3.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE3);
                //Parametro: BVM_VARIANTE4
                IDbDataParameter p_BVM_VARIANTE4 = cmd.CreateParameter();
                p_BVM_VARIANTE4.ParameterName = "@BVM_VARIANTE4";
                p_BVM_VARIANTE4.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE4.DbType = DbType.Decimal;
                p_BVM_VARIANTE4.Precision = 17;
                p_BVM_VARIANTE4.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE4);
                //Parametro: BVM_MOLTIPLICATORE4
                IDbDataParameter p_BVM_MOLTIPLICATORE4 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE4.ParameterName = "@BVM_MOLTIPLICATORE4";
                p_BVM_MOLTIPLICATORE4.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE4.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE4.Precision = 12;
                p_BVM_MOLTIPLICATORE4.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE4);
                //Parametro: BVM_VARIANTE5
                IDbDataParameter p_BVM_VARIANTE5 = cmd.CreateParameter();
                p_BVM_VARIANTE5.ParameterName = "@BVM_VARIANTE5";
                p_BVM_VARIANTE5.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE5.DbType = DbType.Decimal;
                p_BVM_VARIANTE5.Precision = 17;
                p_BVM_VARIANTE5.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE5);
                //Parametro: BVM_MOLTIPLICATORE5
                IDbDataParameter p_BVM_MOLTIPLICATORE5 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE5.ParameterName = "@BVM_MOLTIPLICATORE5";
                p_BVM_MOLTIPLICATORE5.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE5.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE5.Precision = 12;
                p_BVM_MOLTIPLICATORE5.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE5);
                //Parametro: BVM_VARIANTE6
                IDbDataParameter p_BVM_VARIANTE6 = cmd.CreateParameter();
                p_BVM_VARIANTE6.ParameterName = "@BVM_VARIANTE6";
                p_BVM_VARIANTE6.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE6.DbType = DbType.Decimal;
                p_BVM_VARIANTE6.Precision = 17;
                p_BVM_VARIANTE6.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE6);
                //Parametro: BVM_MOLTIPLICATORE6
                IDbDataParameter p_BVM_MOLTIPLICATORE6 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE6.ParameterName = "@BVM_MOLTIPLICATORE6";
                p_BVM_MOLTIPLICATORE6.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE6.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE6.Precision = 12;
                p_BVM_MOLTIPLICATORE6.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE6);
                //Parametro: BVM_VARIANTE7
                IDbDataParameter p_BVM_VARIANTE7 = cmd.CreateParameter();
                p_BVM_VARIANTE7.ParameterName = "@BVM_VARIANTE7";
                p_BVM_VARIANTE7.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE7.DbType = DbType.Decimal;
                p_BVM_VARIANTE7.Precision = 17;
                p_BVM_VARIANTE7.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE7);
                //Parametro: BVM_MOLTIPLICATORE7
                IDbDataParameter p_BVM_MOLTIPLICATORE7 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE7.ParameterName = "@BVM_MOLTIPLICATORE7";
                p_BVM_MOLTIPLICATORE7.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE7.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE7.Precision = 12;
                p_BVM_MOLTIPLICATORE7.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE7);
                //Parametro: BVM_VARIANTE8
                IDbDataParameter p_BVM_VARIANTE8 = cmd.CreateParameter();
                p_BVM_VARIANTE8.ParameterName = "@BVM_VARIANTE8";
                p_BVM_VARIANTE8.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE8.DbType = DbType.Decimal;
                p_BVM_VARIANTE8.Precision = 17;
                p_BVM_VARIANTE8.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE8);
                //Parametro: BVM_MOLTIPLICATORE8
                IDbDataParameter p_BVM_MOLTIPLICATORE8 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE8.ParameterName = "@BVM_MOLTIPLICATORE8";
                p_BVM_MOLTIPLICATORE8.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE8.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE8.Precision = 12;
                p_BVM_MOLTIPLICATORE8.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE8);
                //Parametro: BVM_VARIANTE9
                IDbDataParameter p_BVM_VARIANTE9 = cmd.CreateParameter();
                p_BVM_VARIANTE9.ParameterName = "@BVM_VARIANTE9";
                p_BVM_VARIANTE9.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE9.DbType = DbType.Decimal;
                p_BVM_VARIANTE9.Precision = 17;
                p_BVM_VARIANTE9.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE9);
                //Parametro: BVM_MOLTIPLICATORE9
                IDbDataParameter p_BVM_MOLTIPLICATORE9 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE9.ParameterName = "@BVM_MOLTIPLICATORE9";
                p_BVM_MOLTIPLICATORE9.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE9.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE9.Precision = 12;
                p_BVM_MOLTIPLICATORE9.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE9);
                //Parametro: BVM_VARIANTE10
                IDbDataParameter p_BVM_VARIANTE10 = cmd.CreateParameter();
                p_BVM_VARIANTE10.ParameterName = "@BVM_VARIANTE10";
                p_BVM_VARIANTE10.Direction = ParameterDirection.Output;
                p_BVM_VARIANTE10.DbType = DbType.Decimal;
                p_BVM_VARIANTE10.Precision = 17;
                p_BVM_VARIANTE10.Scale = 6;
                cmd.Parameters.Add(p_BVM_VARIANTE10);
                //Parametro: BVM_MOLTIPLICATORE10
                IDbDataParameter p_BVM_MOLTIPLICATORE10 = cmd.CreateParameter();
                p_BVM_MOLTIPLICATORE10.ParameterName = "@BVM_MOLTIPLICATORE10";
                p_BVM_MOLTIPLICATORE10.Direction = ParameterDirection.Output;
                p_BVM_MOLTIPLICATORE10.DbType = DbType.Decimal;
                p_BVM_MOLTIPLICATORE10.Precision = 12;
                p_BVM_MOLTIPLICATORE10.Scale = 5;
                cmd.Parameters.Add(p_BVM_MOLTIPLICATORE10);
                //Parametro: UMPERS
                IDbDataParameter p_UMPERS = cmd.CreateParameter();
                p_UMPERS.ParameterName = "@UMPERS";
                p_UMPERS.Direction = ParameterDirection.Output;
                p_UMPERS.DbType = DbType.Decimal;
                // UMPERS is a two-digit whole number, read into res.UMPers. It is separate from
                // both @UNITA_MISURA and the string @UMCF.
                p_UMPERS.Precision = 2;
                p_UMPERS.Scale = 0;
                cmd.Parameters.Add(p_UMPERS);
                //Parametro: UMCF
                IDbDataParameter p_UMCF = cmd.CreateParameter();
                p_UMCF.ParameterName = "@UMCF";
                p_UMCF.Direction = ParameterDirection.Output;
                p_UMCF.DbType = DbType.String;
                // UMCF is the only three-character string output. It is read with Convert.ToString
                // into res.UMCF.
                p_UMCF.Size = 3;
                cmd.Parameters.Add(p_UMCF);
                //Parametro: INDGESPREZZO
                IDbDataParameter p_INDGESPREZZO = cmd.CreateParameter();
                p_INDGESPREZZO.ParameterName = "@INDGESPREZZO";
                p_INDGESPREZZO.Direction = ParameterDirection.Output;
                p_INDGESPREZZO.DbType = DbType.Decimal;
                p_INDGESPREZZO.Precision = 2;
                // INDGESPREZZO is a two-digit whole number, read into
                // res.IndicatoreGestionePrezzo.
                p_INDGESPREZZO.Scale = 0;
                cmd.Parameters.Add(p_INDGESPREZZO);
                //Parametro: NUMLIST
                IDbDataParameter p_NUMLIST = cmd.CreateParameter();
                p_NUMLIST.ParameterName = "@NUMLIST";
                p_NUMLIST.Direction = ParameterDirection.Output;
                p_NUMLIST.DbType = DbType.Decimal;
                p_NUMLIST.Precision = 3;
                // NUMLIST has the same 3,0 shape as NUMERO_LISTINO_UTILIZZATO, but it is read into
                // res.NumeroListino, so the two list numbers reach different properties.
                p_NUMLIST.Scale = 0;
                cmd.Parameters.Add(p_NUMLIST);
                //Parametro: FATCONV
                IDbDataParameter p_FATCONV = cmd.CreateParameter();
                p_FATCONV.ParameterName = "@FATCONV";
                p_FATCONV.Direction = ParameterDirection.Output;
                p_FATCONV.DbType = DbType.Decimal;
                // Precision 10 with Scale 5 gives 5 integer digits and 5 decimals, so the largest
                // value is 99999.99999.
                p_FATCONV.Precision = 10;
                p_FATCONV.Scale = 5;
                cmd.Parameters.Add(p_FATCONV);
                //Parametro: INDCALCQTA1
                IDbDataParameter p_INDCALCQTA1 = cmd.CreateParameter();
                p_INDCALCQTA1.ParameterName = "@INDCALCQTA1";
                p_INDCALCQTA1.Direction = ParameterDirection.Output;
                p_INDCALCQTA1.DbType = DbType.Decimal;
                // INDCALCQTA1, INDCALCQTA2, INDCALCPRE1 and INDCALCPRE2 are four independent
                // two-digit whole numbers, each read into its own IndicatoreCalcolo property.
                p_INDCALCQTA1.Precision = 2;
                p_INDCALCQTA1.Scale = 0;
                cmd.Parameters.Add(p_INDCALCQTA1);
                //Parametro: INDCALCQTA2
                IDbDataParameter p_INDCALCQTA2 = cmd.CreateParameter();
                p_INDCALCQTA2.ParameterName = "@INDCALCQTA2";
                p_INDCALCQTA2.Direction = ParameterDirection.Output;
                p_INDCALCQTA2.DbType = DbType.Decimal;
                p_INDCALCQTA2.Precision = 2;
                p_INDCALCQTA2.Scale = 0;
                cmd.Parameters.Add(p_INDCALCQTA2);
                //Parametro: INDCALCPRE1
                IDbDataParameter p_INDCALCPRE1 = cmd.CreateParameter();
                p_INDCALCPRE1.ParameterName = "@INDCALCPRE1";
                p_INDCALCPRE1.Direction = ParameterDirection.Output;
                p_INDCALCPRE1.DbType = DbType.Decimal;
                p_INDCALCPRE1.Precision = 2;
                p_INDCALCPRE1.Scale = 0;
                cmd.Parameters.Add(p_INDCALCPRE1);
                //Parametro: INDCALCPRE2
                IDbDataParameter p_INDCALCPRE2 = cmd.CreateParameter();
                p_INDCALCPRE2.ParameterName = "@INDCALCPRE2";
                p_INDCALCPRE2.Direction = ParameterDirection.Output;
                p_INDCALCPRE2.DbType = DbType.Decimal;
                p_INDCALCPRE2.Precision = 2;
                p_INDCALCPRE2.Scale = 0;
                cmd.Parameters.Add(p_INDCALCPRE2);
                //Parametro: STATO
                IDbDataParameter p_STATO = cmd.CreateParameter();
                p_STATO.ParameterName = "@STATO";
                p_STATO.Direction = ParameterDirection.Output;
                p_STATO.DbType = DbType.Decimal;
                // STATO is a two-digit whole number, read into res.Stato.
                p_STATO.Precision = 2;
                p_STATO.Scale = 0;
                cmd.Parameters.Add(p_STATO);
                //Parametro: DA_QUANTITA
                IDbDataParameter p_DA_QUANTITA = cmd.CreateParameter();
                p_DA_QUANTITA.ParameterName = "@DA_QUANTITA";
                p_DA_QUANTITA.Direction = ParameterDirection.Output;
                p_DA_QUANTITA.DbType = DbType.Decimal;
                // Precision 14 with Scale 3 gives 11 integer digits and 3 decimals, up to
                // 99999999999.999. A_QUANTITA below uses the same shape.
                p_DA_QUANTITA.Precision = 14;
                p_DA_QUANTITA.Scale = 3;
                cmd.Parameters.Add(p_DA_QUANTITA);
                //Parametro: A_QUANTITA
                IDbDataParameter p_A_QUANTITA = cmd.CreateParameter();
                p_A_QUANTITA.ParameterName = "@A_QUANTITA";
                p_A_QUANTITA.Direction = ParameterDirection.Output;
                p_A_QUANTITA.DbType = DbType.Decimal;
                p_A_QUANTITA.Precision = 14;
                p_A_QUANTITA.Scale = 3;
                cmd.Parameters.Add(p_A_QUANTITA);
                //Parametro: COSTOAGG1
                IDbDataParameter p_COSTOAGG1 = cmd.CreateParameter();
                p_COSTOAGG1.ParameterName = "@COSTOAGG1";
                p_COSTOAGG1.Direction = ParameterDirection.Output;
                p_COSTOAGG1.DbType = DbType.Decimal;
                // COSTOAGG1 and COSTOAGG2 are the last two outputs, both 17,6, read into
                // CostoAggiuntivo1 and CostoAggiuntivo2.
                p_COSTOAGG1.Precision = 17;
                p_COSTOAGG1.Scale = 6;
                cmd.Parameters.Add(p_COSTOAGG1);
                //Parametro: COSTOAGG2
                IDbDataParameter p_COSTOAGG2 = cmd.CreateParameter();
                p_COSTOAGG2.ParameterName = "@COSTOAGG2";
                p_COSTOAGG2.Direction = ParameterDirection.Output;
                p_COSTOAGG2.DbType = DbType.Decimal;
                p_COSTOAGG2.Precision = 17;
                p_COSTOAGG2.Scale = 6;
                cmd.Parameters.Add(p_COSTOAGG2);
                // Runs the procedure and fills the ReturnValue and Output parameters. The returned
                // row count is ignored, and any rows the procedure selects are not read. A
                // database error raised during execution surfaces here as a provider exception,
                // and everything below is skipped.
                cmd.ExecuteNonQuery();
                // The return code is checked before any output is read. Any value other than 0,
                // for example 1 or -1, throws InvalidOperationException and nothing is copied, so
                // callers never see a result from a failed run.
                if (Convert.ToInt32(p_RETURN_VALUE.Value) != 0)
                    throw new InvalidOperationException("Errore stored RicalcolaPrezzi (SPMG_PRIORPRSC)");
                // TipoListinoElaborato is read without a DBNull test, so the code expects the
                // procedure to always set it. A NULL here would make Convert.ToDecimal throw
                // InvalidCastException, and res would not be returned.
                res.TipoListinoElaborato = Convert.ToDecimal(p_TIPO_LISTINO_ELABORATO.Value);
                // Every other output follows one rule: DBNull.Value becomes null in the nullable
                // property, and anything else is converted. For example, a returned 3 becomes 3m
                // in NumeroListinoUtilizzato.
                if (p_NUMERO_LISTINO_UTILIZZATO.Value == DBNull.Value)
                    res.NumeroListinoUtilizzato = null;
                else
                    res.NumeroListinoUtilizzato = Convert.ToDecimal(p_NUMERO_LISTINO_UTILIZZATO.Value);
                // UnitaMisura is filled from a numeric output with Convert.ToDecimal. The
                // three-character text value is read later into UMCF.
                if (p_UNITA_MISURA.Value == DBNull.Value)
                    res.UnitaMisura = null;
                else
                    res.UnitaMisura = Convert.ToDecimal(p_UNITA_MISURA.Value);
                if (p_PREZZO_IVA_COMPRESA.Value == DBNull.Value)
                    res.PrezzoIvaCompresa = null;
                else
                    res.PrezzoIvaCompresa = Convert.ToDecimal(p_PREZZO_IVA_COMPRESA.Value);
                if (p_PREZZO_LORDO.Value == DBNull.Value)
                    res.PrezzoLordo = null;
                else
                    res.PrezzoLordo = Convert.ToDecimal(p_PREZZO_LORDO.Value);
                if (p_PREZZO_LORDO2.Value == DBNull.Value)
                    res.PrezzoLordo2 = null;
                else
                    res.PrezzoLordo2 = Convert.ToDecimal(p_PREZZO_LORDO2.Value);
                if (p_PREZZO_LORDOCF.Value == DBNull.Value)
                    res.PrezzoLordoCF = null;
                else
                    res.PrezzoLordoCF = Convert.ToDecimal(p_PREZZO_LORDOCF.Value);
                // Sconto1 to Sconto6 are copied one by one, each with its own DBNull test. A NULL
                // in SCONTO3 leaves only Sconto3 null while the others keep their values.
                if (p_SCONTO1.Value == DBNull.Value)
                    res.Sconto1 = null;
                else
                    res.Sconto1 = Convert.ToDecimal(p_SCONTO1.Value);
                if (p_SCONTO2.Value == DBNull.Value)
                    res.Sconto2 = null;
                else
                    res.Sconto2 = Convert.ToDecimal(p_SCONTO2.Value);
                if (p_SCONTO3.Value == DBNull.Value)
                    res.Sconto3 = null;
                else
                    res.Sconto3 = Convert.ToDecimal(p_SCONTO3.Value);
                if (p_SCONTO4.Value == DBNull.Value)
                    res.Sconto4 = null;
                else
                    res.Sconto4 = Convert.ToDecimal(p_SCONTO4.Value);
                if (p_SCONTO5.Value == DBNull.Value)
                    res.Sconto5 = null;
                else
                    res.Sconto5 = Convert.ToDecimal(p_SCONTO5.Value);
                if (p_SCONTO6.Value == DBNull.Value)
                    res.Sconto6 = null;
                else
                    res.Sconto6 = Convert.ToDecimal(p_SCONTO6.Value);
                if (p_SCONTO_IMPORTO.Value == DBNull.Value)
                    res.ScontoImporto = null;
                else
                    res.ScontoImporto = Convert.ToDecimal(p_SCONTO_IMPORTO.Value);
                if (p_MAGGIORAZIONE1.Value == DBNull.Value)
                    res.Maggiorazione1 = null;
                else
                    res.Maggiorazione1 = Convert.ToDecimal(p_MAGGIORAZIONE1.Value);
                if (p_MAGGIORAZIONE2.Value == DBNull.Value)
                    res.Maggiorazione2 = null;
                else
                    res.Maggiorazione2 = Convert.ToDecimal(p_MAGGIORAZIONE2.Value);
                if (p_MAGGIORAZIONE_IMPORTO.Value == DBNull.Value)
                    res.MaggiorazioneImporto = null;
                else
                    res.MaggiorazioneImporto = Convert.ToDecimal(p_MAGGIORAZIONE_IMPORTO.Value);
                // PrezzoNetto, PrezzoNetto2 and PrezzoNettoCF are read independently, so one of
                // them can be null while the others hold amounts.
                if (p_PREZZO_NETTO.Value == DBNull.Value)
                    res.PrezzoNetto = null;
                else
                    res.PrezzoNetto = Convert.ToDecimal(p_PREZZO_NETTO.Value);
                if (p_PREZZO_NETTO2.Value == DBNull.Value)
                    res.PrezzoNetto2 = null;
                else
                    res.PrezzoNetto2 = Convert.ToDecimal(p_PREZZO_NETTO2.Value);
                if (p_PREZZO_NETTOCF.Value == DBNull.Value)
                    res.PrezzoNettoCF = null;
                else
                    res.PrezzoNettoCF = Convert.ToDecimal(p_PREZZO_NETTOCF.Value);
                if (p_AGGIORNAMENTO_PREZZO.Value == DBNull.Value)
                    res.AggiornamentoPrezzo = null;
                else
                    res.AggiornamentoPrezzo = Convert.ToDecimal(p_AGGIORNAMENTO_PREZZO.Value);
                if (p_PERCENTUALE_RICDELTA.Value == DBNull.Value)
                    res.PercentualeRicaricoDelta = null;
                else
                    res.PercentualeRicaricoDelta = Convert.ToDecimal(p_PERCENTUALE_RICDELTA.Value);
                // CodiceCampagna is read with Convert.ToString, which keeps the text as the
                // provider delivers it. No trimming happens here.
                if (p_CODICE_CAMPAGNA.Value == DBNull.Value)
                    res.CodiceCampagna = null;
                else
                    res.CodiceCampagna = Convert.ToString(p_CODICE_CAMPAGNA.Value);
                if (p_PERCENTUALE_PROVVIGIONE.Value == DBNull.Value)
                    res.PercentualeProvvigione = null;
                else
                    res.PercentualeProvvigione = Convert.ToDecimal(p_PERCENTUALE_PROVVIGIONE.Value);
                if (p_IMPORTO_PROVVIGIONE.Value == DBNull.Value)
                    res.ImportoProvvigione = null;
                else
                    res.ImportoProvvigione = Convert.ToDecimal(p_IMPORTO_PROVVIGIONE.Value);
                if (p_TABELLA_PROVVIGIONI_SCONTI.Value == DBNull.Value)
                    res.TabellaProvvigioniSconti = null;
                else
                    res.TabellaProvvigioniSconti = Convert.ToString(p_TABELLA_PROVVIGIONI_SCONTI.Value);
                // Date outputs use Convert.ToDateTime, with the same DBNull-to-null rule as the
                // numbers.
                if (p_DATA_CREAZIONE_LISTINO.Value == DBNull.Value)
                    res.DataCreazioneListino = null;
                else
                    res.DataCreazioneListino = Convert.ToDateTime(p_DATA_CREAZIONE_LISTINO.Value);
                if (p_DATA_ULTIMO_AGGIORNAMENTO.Value == DBNull.Value)
                    res.DataUltimoAggiornamento = null;
                else
                    res.DataUltimoAggiornamento = Convert.ToDateTime(p_DATA_ULTIMO_AGGIORNAMENTO.Value);
                if (p_LISTINO_VARIATO.Value == DBNull.Value)
                    res.ListinoVariato = null;
                else
                    res.ListinoVariato = Convert.ToDecimal(p_LISTINO_VARIATO.Value);
                if (p_TIPO_VARIAZIONE_LISTINO.Value == DBNull.Value)
                    res.TipoVariazioneListino = null;
                else
                    res.TipoVariazioneListino = Convert.ToDecimal(p_TIPO_VARIAZIONE_LISTINO.Value);
                if (p_DATA_STAMPA_LISTINO.Value == DBNull.Value)
                    res.DataStampaListino = null;
                else
                    res.DataStampaListino = Convert.ToDateTime(p_DATA_STAMPA_LISTINO.Value);
                // The property name NumerPaginaStampaListino differs from the parameter
                // @NUMERO_PAGINA_STAMPA_LISTINO, so the mapping has to be kept by hand here.
                if (p_NUMERO_PAGINA_STAMPA_LISTINO.Value == DBNull.Value)
                    res.NumerPaginaStampaListino = null;
                else
                    res.NumerPaginaStampaListino = Convert.ToDecimal(p_NUMERO_PAGINA_STAMPA_LISTINO.Value);
                if (p_APPLICAZIONI_PERSONALIZZATE.Value == DBNull.Value)
                    res.ApplicazioniPersonalizzate = null;
                else
                    res.ApplicazioniPersonalizzate = Convert.ToDecimal(p_APPLICAZIONI_PERSONALIZZATE.Value);
                if (p_VALORE_LIBERO.Value == DBNull.Value)
                    res.ValoreLibero = null;
                else
                    res.ValoreLibero = Convert.ToDecimal(p_VALORE_LIBERO.Value);
                if (p_NOTE.Value == DBNull.Value)
                    res.Note = null;
                else
                    res.Note = Convert.ToString(p_NOTE.Value);
                if (p_FLAG_PREZZO_BVM.Value == DBNull.Value)
                    res.FlagPrezzoBVM = null;
                else
                    res.FlagPrezzoBVM = Convert.ToDecimal(p_FLAG_PREZZO_BVM.Value);
                // BVMBase and BVMMoltiplicatoreBase open the BVM block. The VARIANTE and
                // MOLTIPLICATORE pairs for 1 to 10 follow in the same order as they were declared,
                // each with its own DBNull test.
                if (p_BVM_BASE.Value == DBNull.Value)
                    res.BVMBase = null;
                else
                    res.BVMBase = Convert.ToDecimal(p_BVM_BASE.Value);
                if (p_BVM_MOLTIPLICATOREBASE.Value == DBNull.Value)
                    res.BVMMoltiplicatoreBase = null;
                else
                    res.BVMMoltiplicatoreBase = Convert.ToDecimal(p_BVM_MOLTIPLICATOREBASE.Value);
                if (p_BVM_VARIANTE1.Value == DBNull.Value)
                    res.BVMVariante1 = null;
                else
                    res.BVMVariante1 = Convert.ToDecimal(p_BVM_VARIANTE1.Value);
                if (p_BVM_MOLTIPLICATORE1.Value == DBNull.Value)
                    res.BVMMoltiplicatore1 = null;
                else
                    res.BVMMoltiplicatore1 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE1.Value);
                if (p_BVM_VARIANTE2.Value == DBNull.Value)
                    res.BVMVariante2 = null;
                else
                    res.BVMVariante2 = Convert.ToDecimal(p_BVM_VARIANTE2.Value);
                if (p_BVM_MOLTIPLICATORE2.Value == DBNull.Value)
                    res.BVMMoltiplicatore2 = null;
                else
                    res.BVMMoltiplicatore2 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE2.Value);
                if (p_BVM_VARIANTE3.Value == DBNull.Value)
                    res.BVMVariante3 = null;
                else
                    res.BVMVariante3 = Convert.ToDecimal(p_BVM_VARIANTE3.Value);
                if (p_BVM_MOLTIPLICATORE3.Value == DBNull.Value)
                    res.BVMMoltiplicatore3 = null;
                else
                    res.BVMMoltiplicatore3 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE3.Value);
                if (p_BVM_VARIANTE4.Value == DBNull.Value)
                    res.BVMVariante4 = null;
                else
                    res.BVMVariante4 = Convert.ToDecimal(p_BVM_VARIANTE4.Value);
                if (p_BVM_MOLTIPLICATORE4.Value == DBNull.Value)
                    res.BVMMoltiplicatore4 = null;
                else
                    res.BVMMoltiplicatore4 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE4.Value);
                if (p_BVM_VARIANTE5.Value == DBNull.Value)
                    res.BVMVariante5 = null;
                else
                    res.BVMVariante5 = Convert.ToDecimal(p_BVM_VARIANTE5.Value);
                if (p_BVM_MOLTIPLICATORE5.Value == DBNull.Value)
                    res.BVMMoltiplicatore5 = null;
                else
                    res.BVMMoltiplicatore5 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE5.Value);
                if (p_BVM_VARIANTE6.Value == DBNull.Value)
                    res.BVMVariante6 = null;
                else
                    res.BVMVariante6 = Convert.ToDecimal(p_BVM_VARIANTE6.Value);
                if (p_BVM_MOLTIPLICATORE6.Value == DBNull.Value)
                    res.BVMMoltiplicatore6 = null;
                else
                    res.BVMMoltiplicatore6 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE6.Value);
                if (p_BVM_VARIANTE7.Value == DBNull.Value)
                    res.BVMVariante7 = null;
                else
                    res.BVMVariante7 = Convert.ToDecimal(p_BVM_VARIANTE7.Value);
                if (p_BVM_MOLTIPLICATORE7.Value == DBNull.Value)
                    res.BVMMoltiplicatore7 = null;
                else
                    res.BVMMoltiplicatore7 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE7.Value);
                if (p_BVM_VARIANTE8.Value == DBNull.Value)
                    res.BVMVariante8 = null;
                else
                    res.BVMVariante8 = Convert.ToDecimal(p_BVM_VARIANTE8.Value);
                if (p_BVM_MOLTIPLICATORE8.Value == DBNull.Value)
                    res.BVMMoltiplicatore8 = null;
                else
                    res.BVMMoltiplicatore8 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE8.Value);
                if (p_BVM_VARIANTE9.Value == DBNull.Value)
                    res.BVMVariante9 = null;
                else
                    res.BVMVariante9 = Convert.ToDecimal(p_BVM_VARIANTE9.Value);
                if (p_BVM_MOLTIPLICATORE9.Value == DBNull.Value)
                    res.BVMMoltiplicatore9 = null;
                else
                    res.BVMMoltiplicatore9 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE9.Value);
                if (p_BVM_VARIANTE10.Value == DBNull.Value)
                    res.BVMVariante10 = null;
                else
                    res.BVMVariante10 = Convert.ToDecimal(p_BVM_VARIANTE10.Value);
                if (p_BVM_MOLTIPLICATORE10.Value == DBNull.Value)
                    res.BVMMoltiplicatore10 = null;
                else
                    res.BVMMoltiplicatore10 = Convert.ToDecimal(p_BVM_MOLTIPLICATORE10.Value);
                if (p_UMPERS.Value == DBNull.Value)
                    res.UMPers = null;
                else
                    res.UMPers = Convert.ToDecimal(p_UMPERS.Value);
                // UMCF is one of only four string reads, with CodiceCampagna,
                // TabellaProvvigioniSconti and Note. All the others are decimals or dates.
                if (p_UMCF.Value == DBNull.Value)
                    res.UMCF = null;
                else
                    res.UMCF = Convert.ToString(p_UMCF.Value);
                // IndicatoreGestionePrezzo comes from @INDGESPREZZO. Property and parameter names
                // differ, so the ParameterName string is the link between them.
                if (p_INDGESPREZZO.Value == DBNull.Value)
                    res.IndicatoreGestionePrezzo = null;
                else
                    res.IndicatoreGestionePrezzo = Convert.ToDecimal(p_INDGESPREZZO.Value);
                // res.NumeroListino comes from @NUMLIST, not from the NumeroListino input and not
                // from @NUMERO_LISTINO_UTILIZZATO, which was read earlier into
                // NumeroListinoUtilizzato. The three list-number values stay separate.
                if (p_NUMLIST.Value == DBNull.Value)
                    res.NumeroListino = null;
                else
                    res.NumeroListino = Convert.ToDecimal(p_NUMLIST.Value);
                if (p_FATCONV.Value == DBNull.Value)
                    res.FattoreConversione = null;
                else
                    res.FattoreConversione = Convert.ToDecimal(p_FATCONV.Value);
                if (p_INDCALCQTA1.Value == DBNull.Value)
                    res.IndicatoreCalcoloQuantita1 = null;
                else
                    res.IndicatoreCalcoloQuantita1 = Convert.ToDecimal(p_INDCALCQTA1.Value);
                if (p_INDCALCQTA2.Value == DBNull.Value)
                    res.IndicatoreCalcoloQuantita2 = null;
                else
                    res.IndicatoreCalcoloQuantita2 = Convert.ToDecimal(p_INDCALCQTA2.Value);
                if (p_INDCALCPRE1.Value == DBNull.Value)
                    res.IndicatoreCalcoloPrezzo1 = null;
                else
                    res.IndicatoreCalcoloPrezzo1 = Convert.ToDecimal(p_INDCALCPRE1.Value);
                if (p_INDCALCPRE2.Value == DBNull.Value)
                    res.IndicatoreCalcoloPrezzo2 = null;
                else
                    res.IndicatoreCalcoloPrezzo2 = Convert.ToDecimal(p_INDCALCPRE2.Value);
                if (p_STATO.Value == DBNull.Value)
                    res.Stato = null;
                else
                    res.Stato = Convert.ToDecimal(p_STATO.Value);
                // DaQuantita and AQuantita come from @DA_QUANTITA and @A_QUANTITA, each with its
                // own DBNull test, so either end can be null on its own.
                if (p_DA_QUANTITA.Value == DBNull.Value)
                    res.DaQuantita = null;
                else
                    res.DaQuantita = Convert.ToDecimal(p_DA_QUANTITA.Value);
                if (p_A_QUANTITA.Value == DBNull.Value)
                    res.AQuantita = null;
                else
                    res.AQuantita = Convert.ToDecimal(p_A_QUANTITA.Value);
                // CostoAggiuntivo1 and CostoAggiuntivo2 are the last values copied. After them the
                // using block ends and the wrapped provider is disposed.
                if (p_COSTOAGG1.Value == DBNull.Value)
                    res.CostoAggiuntivo1 = null;
                else
                    res.CostoAggiuntivo1 = Convert.ToDecimal(p_COSTOAGG1.Value);
                if (p_COSTOAGG2.Value == DBNull.Value)
                    res.CostoAggiuntivo2 = null;
                else
                    res.CostoAggiuntivo2 = Convert.ToDecimal(p_COSTOAGG2.Value);
            }
            // Returned after the wrapper has been disposed. res holds only decimal, string and
            // DateTime values copied out of the parameters, so it can be used without the
            // connection.
            return res;
        }
    }
}
