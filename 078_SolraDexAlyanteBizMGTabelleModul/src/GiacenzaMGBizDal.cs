/*
 * Runs the stored procedure SPMG_INTINVDATERANGE with values copied from a RicalcoloGiacenzaParams
 * object and turns each row it returns into a GiacenzaMG placed in a GiacenzaMGSet. The command is
 * built in a fixed order: a return-value parameter, the input parameters, then two output
 * parameters. It is run through a data reader, the rows are mapped column by column, the reader is
 * closed, the return code is checked, and the two output values are then written onto every mapped
 * row. The class keeps no state of its own between calls; the connection comes from the current
 * FrameworkServices session on each call.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Dal;
using System.Runtime.CompilerServices;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo {
    /// <summary>
    /// Data access class for GiacenzaMG entities built on BaseDal. Besides the fixed metadata name
    /// below, it adds one operation that fills a GiacenzaMGSet from a stored procedure's result set
    /// instead of from a table query.
    /// </summary>
    public class GiacenzaMGBizDal: BaseDal<GiacenzaMG, GiacenzaMG.GiacenzaMGKey, GiacenzaMGSet> {
        /// <summary>
        /// Returns a set with one GiacenzaMG per row produced by the procedure, in reader order. If
        /// the procedure returns no rows, the set comes back empty. Any nonzero return code,
        /// whether seen before or after the rows are read, ends in an InvalidOperationException,
        /// and no set is returned. The parameters object must not be null, since its members are
        /// read at once while the command is built.
        /// </summary>
        public GiacenzaMGSet RicalcoloGiacenze(RicalcoloGiacenzaParams @params) {
            // The set returned to the caller. It only receives rows from the success path, so a
            // thrown exception discards anything already added to it.
            var result = new GiacenzaMGSet();
			// The connection provider is taken from the current session on each call, so the
			// procedure runs on whatever connection that session supplies at that moment.
			IConnectionProvider session = FrameworkServices.Session.ConnectionProvider;
			// Everything that touches the connection stays inside this using block, so the wrapper
			// is disposed when the method returns normally and also when one of the exceptions
			// below is thrown.
			using (var wSession = session.Wrap()) {
                IDbConnection connection = wSession.Connection;
				// The command comes from the connection itself and is set to
				// CommandType.StoredProcedure. The provider therefore sends CommandText as a
				// procedure name and binds the parameters by name rather than by position in an
				// SQL text.
				var command = connection.CreateCommand();
				command.CommandType = CommandType.StoredProcedure;
				command.CommandText = "SPMG_INTINVDATERANGE";
				// Return-value parameter. Its Int32 value is the procedure's status code, and the
				// code below treats 0 as success. Its name does not have to match anything
				// declared in the procedure, because the direction alone marks it as the return
				// value.
				var returnValue = command.CreateParameter();
				returnValue.ParameterName = "@RETURN_VALUE";
				returnValue.Direction = ParameterDirection.ReturnValue;
				returnValue.DbType = DbType.Int32;
				command.Parameters.Add(returnValue);
				// The company value is passed as is. Most input parameters have no DbType set, so
				// the provider infers the database type from the .NET type of the value assigned.
				var p1 = command.CreateParameter();
				p1.ParameterName = "@DITTA";
				p1.Value = @params.Ditta;
				command.Parameters.Add(p1);
				// The date is read through .Value with no null check. A value is therefore
				// required here, unlike the optional parameters below, which fall back to DBNull.
				p1 = command.CreateParameter();
				p1.ParameterName = "@DATA_ELABORAZIONE";
				p1.Value = @params.DataElaborazione.Value;
				command.Parameters.Add(p1);
				// For ADO.NET parameters a C# null is not the same as SQL NULL, and only
				// DBNull.Value is sent as NULL. Each optional input from here on follows the same
				// pattern: the value when present, DBNull.Value when absent.
				p1 = command.CreateParameter();
				p1.ParameterName = "@TIPO_GIACENZA";
				if (@params.TipoGiacenza != null) {
					p1.Value = @params.TipoGiacenza.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TIPO_COSTO";
				if (@params.TipoCosto != null) {
					p1.Value = @params.TipoCosto.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The listino number, the scaling-cost switch, the progressive type and the year
				// are assigned without a null check and go to the procedure exactly as held by the
				// parameters object.
				p1 = command.CreateParameter();
				p1.ParameterName = "@NUMERO_LISTINO";
				p1.Value = @params.NumeroListino;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@COSTI_A_SCALARE";
				p1.Value = @params.CostiAScalare;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TIPO_PROGRESSIVI";
				p1.Value = @params.TipoProgressivi;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ANNO";
				p1.Value = @params.Anno;
				command.Parameters.Add(p1);
				// The item, warehouse, location, supplier, application and ordering filters are
				// reference values. A null filter is sent as SQL NULL, so the procedure gets NULL
				// rather than an empty value for any filter the caller did not fill.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_ARTICOLI";
				if (@params.FiltroArticoli != null) {
					p1.Value = @params.FiltroArticoli;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_DEPOSITI";
				if (@params.FiltroDepositi != null) {
					p1.Value = @params.FiltroDepositi;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_UBICAZIONI";
				if (@params.FiltroUbicazioni != null) {
					p1.Value = @params.FiltroUbicazioni;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_FORNITORI";
				if (@params.FiltroFornitori != null) {
					p1.Value = @params.FiltroFornitori;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_APPLICAZIONI";
				if (@params.FiltroApplicazioni != null) {
					p1.Value = @params.FiltroApplicazioni;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ORDINAMENTO";
				if (@params.Ordinamento != null) {
					p1.Value = @params.Ordinamento;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The item-selection switches from here to @ARTICOLI_NON_MOVIMENTATI are passed
				// directly, with no DBNull fallback. Each one must carry a value the provider can
				// convert for its parameter.
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_EFFETTIVI";
				p1.Value = @params.ArticoliEffettivi;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_FITTIZI_MATERIALI";
				p1.Value = @params.ArticoliFittiziMateriali;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_FITTIZI_IMMATERIALI";
				p1.Value = @params.ArticoliFittiziImmateriali;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_FITTIZI_ASSIEMIDB";
				p1.Value = @params.ArticoliFittiziAssiemidb;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_SOGGETTI_INVENTARIO";
				p1.Value = @params.ArticoliSoggettiInventario;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_MOVIMENTATI";
				p1.Value = @params.ArticoliMovimentati;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@ARTICOLI_NON_MOVIMENTATI";
				p1.Value = @params.ArticoliNonMovimentati;
				command.Parameters.Add(p1);
				// The six quantity switches test the first and second quantities against zero
				// (greater, equal, less). They are sent as held, and the procedure decides how
				// combinations of them restrict the rows it returns.
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA1_MAGGIORE_ZERO";
				p1.Value = @params.Quantita1MaggioreZero;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA1_UGUALE_ZERO";
				p1.Value = @params.Quantita1UgualeZero;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA1_MINORE_ZERO";
				p1.Value = @params.Quantita1MinoreZero;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA2_MAGGIORE_ZERO";
				p1.Value = @params.Quantita2MaggioreZero;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA2_UGUALE_ZERO";
				p1.Value = @params.Quantita2UgualeZero;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@QTA2_MINORE_ZERO";
				p1.Value = @params.Quantita2MinoreZero;
				command.Parameters.Add(p1);
				// The two squared-stock switches and the warehouse check are likewise passed
				// without a null check.
				p1 = command.CreateParameter();
				p1.ParameterName = "@GIACENZA1_SQUADRATA";
				p1.Value = @params.Giacenza1Squadrata;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@GIACENZA2_SQUADRATA";
				p1.Value = @params.Giacenza2Squadrata;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@CHECK_DEPOSITO";
				p1.Value = @params.CheckDeposito;
				command.Parameters.Add(p1);
				// The notification id is forwarded unchanged. This method reads nothing back tied
				// to it.
				p1 = command.CreateParameter();
				p1.ParameterName = "@ID_NOTIFICA";
				p1.Value = @params.IdNotifica;
				command.Parameters.Add(p1);
				// The filter-table flag is sent as is. The filter-table name and the column names
				// for item, option, warehouse and cost type that follow are all optional and
				// become NULL when the caller leaves them null.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FLG_FILTROTAB";
				p1.Value = @params.FlagFiltroTab;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TAB_FILTROTAB";
				if (@params.TabFiltroTab != null) {
					p1.Value = @params.TabFiltroTab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_ARTICOLO_FILTROTAB";
				if (@params.DbFieldArticoloFiltrotab != null) {
					p1.Value = @params.DbFieldArticoloFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_OPZIONE_FILTROTAB";
				if (@params.DbFieldAOpzioneFiltrotab != null) {
					p1.Value = @params.DbFieldAOpzioneFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_DEPOSITO_FILTROTAB";
				if (@params.DbFieldDepositoFiltrotab != null) {
					p1.Value = @params.DbFieldDepositoFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_TIPOCOSTO_FILTROTAB";
				if (@params.DbFieldTipoCostoFiltrotab != null) {
					p1.Value = @params.DbFieldTipoCostoFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The cost-update flag goes with the column names that follow (unit cost, price
				// divisor, divided cost, cost description and the four stock columns). Each of
				// those is sent as NULL when not given.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FLG_UPDATECOSTI_FILTROTAB";
				p1.Value = @params.FlagUpdateCostiFiltrotab;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_COSTOUN1_FILTROTAB";
				if (@params.DbFieldCostoUn1Filtrotab != null) {
					p1.Value = @params.DbFieldCostoUn1Filtrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_DIVPREZZO_FILTROTAB";
				if (@params.DbFieldDivPrezzoFiltrotab != null) {
					p1.Value = @params.DbFieldDivPrezzoFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_COSTODIVPR_FILTROTAB";
				if (@params.DbFieldCostoDVPRFiltrotab != null) {
					p1.Value = @params.DbFieldCostoDVPRFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_DESCCOSTO_FILTROTAB";
				if (@params.DbFieldDesCostoFiltrotab != null) {
					p1.Value = @params.DbFieldDesCostoFiltrotab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_QGIACATT1_FILTROTAB";
				if (@params.DbFieldQGiacAtt1FiltroTab != null) {
					p1.Value = @params.DbFieldQGiacAtt1FiltroTab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_QGIACATT2_FILTROTAB";
				if (@params.DbFieldQGiacAtt2FiltroTab != null) {
					p1.Value = @params.DbFieldQGiacAtt2FiltroTab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_QGIACEFF1_FILTROTAB";
				if (@params.DbFieldQGiacEff1FiltroTab != null) {
					p1.Value = @params.DbFieldQGiacEff1FiltroTab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DBFIELD_QGIACEFF2_FILTROTAB";
				if (@params.DbFieldQGiacEff2FiltroTab != null) {
					p1.Value = @params.DbFieldQGiacEff2FiltroTab;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The project-stock exclusion flag is passed directly with no DBNull fallback.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FLG_ESCLUDIGIACPROGETTI";
				p1.Value = @params.FlagEscludiGiacProgetti;
				command.Parameters.Add(p1);
				// Unlike the other filter values, the lot filter is assigned without a null check
				// and so gets no DBNull fallback.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_PROGLOTTI";
				p1.Value = @params.FiltroProgLotti;
				command.Parameters.Add(p1);
				// The price-list date is optional. When the caller has no value, the procedure
				// receives NULL instead of a default date.
				p1 = command.CreateParameter();
				p1.ParameterName = "@DATA_LISTINO";
				if (@params.DataListino != null) {
					p1.Value = @params.DataListino.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// This mode switch is passed as held, with no DBNull fallback.
				p1 = command.CreateParameter();
				p1.ParameterName = "@QLIKVIEWMODE";
				p1.Value = @params.QLikViewMode;
				command.Parameters.Add(p1);
				// The item-state and extended-attribute filters, with their table names, use the
				// same null-to-DBNull rule as the other optional filters.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_STATI_ARTICOLO";
				if (@params.FiltroStatiArticolo != null) {
					p1.Value = @params.FiltroStatiArticolo;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TAB_STATI_ARTICOLO";
				if (@params.TabStatiArticolo != null) {
					p1.Value = @params.TabStatiArticolo;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRO_ATTRIB_EST_ARTICOLO";
				if (@params.FiltroAttributiEstesiArticolo != null) {
					p1.Value = @params.FiltroAttributiEstesiArticolo;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TAB_ATTRIB_EST_ARTICOLO";
				if (@params.TabAttributiEstesiArticolo != null) {
					p1.Value = @params.TabAttributiEstesiArticolo;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The temporary-table flag goes before the two processing-table names. Both names
				// are optional and are sent as NULL when the caller does not give them.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FLG_TABTEMP";
				p1.Value = @params.FlagTabTemp;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TAB_ELABORAZIONE_INTINV";
				if (@params.TabElaborazioneIntInv != null) {
					p1.Value = @params.TabElaborazioneIntInv;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@TAB_ELABORAZIONE_LOT";
				if (@params.TabElaborazioneLot != null) {
					p1.Value = @params.TabElaborazioneLot;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The currency flag is passed directly. The exchange rate and its decimal count
				// that follow are optional nullable values, read through .Value only after their
				// null check.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FGL_VALUTA";
				p1.Value = @params.FlagValuta;
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@CAMBIO";
				if (@params.Cambio != null) {
					p1.Value = @params.Cambio.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@DECIMALI_CAMBIO";
				if (@params.DecimaliCambio != null) {
					p1.Value = @params.DecimaliCambio.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// The change-date range bounds are both optional. Either one may be NULL on its
				// own, so the procedure can get an open-ended range on either side.
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRODATAVARINI";
				if (@params.FiltroDataVarIni != null) {
					p1.Value = @params.FiltroDataVarIni.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				p1 = command.CreateParameter();
				p1.ParameterName = "@FILTRODATAVARFIN";
				if (@params.FiltroDataVarFin != null) {
					p1.Value = @params.FiltroDataVarFin.Value;
				} else {
					p1.Value = DBNull.Value;
				}
				command.Parameters.Add(p1);
				// First output parameter: a Decimal with precision 3 and scale 0, which holds
				// whole numbers of up to three digits. For example 125 fits, while 1000 does not
				// fit that declaration. Its value is read only after the reader has been closed.
				var p2 = command.CreateParameter();
				p2.ParameterName = "@NUMERO_LISTINO_ELABORATO";
				p2.Direction = ParameterDirection.Output;
				p2.DbType = DbType.Decimal;
				p2.Precision = 3;
				p2.Scale = 0;
				command.Parameters.Add(p2);
				// Second output parameter: a string of size 5, so at most five characters of the
				// procedure's value are read back. Like the other output, it is copied onto the
				// rows only after the reader is closed.
				var p3 = command.CreateParameter();
				p3.ParameterName = "@SIGLA_ELABORATA";
				p3.Direction = ParameterDirection.Output;
				p3.DbType = DbType.String;
				p3.Size = 5;
				command.Parameters.Add(p3);
				// The reader is opened here and read row by row below. The return code and the
				// output parameters are read after this reader is closed.
				var reader = command.ExecuteReader();
				// Holds the same objects that go into result. After the reader is closed, the
				// output-parameter values are written onto them through this list.
				var elaborati = new List<GiacenzaMG>();
				// Convert.ToInt32 maps a null Value to 0. So when the provider has not yet filled
				// the return code at this point, the test passes and the rows are read, and the
				// real code is checked again after Close.
				if (Convert.ToInt32(returnValue.Value) == 0) {
					// One GiacenzaMG is built per row, in the order the procedure returns them. A
					// procedure that returns no rows skips the loop and leaves both collections
					// empty.
					while (reader.Read()) {
                       // A fresh object per row. Any property whose column is NULL keeps the
                       // default the GiacenzaMG constructor gives it, so NULL and default cannot
                       // be told apart afterwards.
                       var item = new GiacenzaMG();
						// Every column is handled the same way: GetOrdinal finds it by name,
						// IsDBNull skips NULLs, and a typed getter reads the rest. GetOrdinal
						// throws for a name that is not in the result set, so the procedure must
						// return every column named here.
						if (!reader.IsDBNull(reader.GetOrdinal("INDICE"))) {
                        item.Indice = reader.GetInt32(reader.GetOrdinal("INDICE"));
						} 
						// The typed getters do not convert between types. INDICE must come back as
						// an integer column, and DITTACORRENTE and the other GetDecimal columns as
						// decimal-compatible columns, or the read fails for that row.
						if (!reader.IsDBNull(reader.GetOrdinal("DITTACORRENTE"))) {
                        item.DittaCorrente = reader.GetDecimal(reader.GetOrdinal("DITTACORRENTE"));
						} 
						// The item code, option, warehouse and description columns that follow are
						// read as strings. A NULL in any of them leaves the matching property at
						// its default value.
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODART"))) {
                        item.CodiceArticolo = reader.GetString(reader.GetOrdinal("MG66_CODART"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG87_OPZIONE_MG5E"))) {
                        item.Variante = reader.GetString(reader.GetOrdinal("MG87_OPZIONE_MG5E"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG58_CODDEP"))) {
                        item.CodDep = reader.GetString(reader.GetOrdinal("MG58_CODDEP"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG87_DESCART"))) {
                        item.Descart = reader.GetString(reader.GetOrdinal("MG87_DESCART"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("UM1"))) {
                        item.UM1 = reader.GetString(reader.GetOrdinal("UM1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("UM2"))) {
                        item.UM2 = reader.GetString(reader.GetOrdinal("UM2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_FAM_MG53"))) {
                        item.Famiglia = reader.GetString(reader.GetOrdinal("MG66_FAM_MG53"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_SFAM_MG54"))) {
                        item.SottoFamiglia = reader.GetString(reader.GetOrdinal("MG66_SFAM_MG54"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUPPO_MG55"))) {
                        item.Gruppo = reader.GetString(reader.GetOrdinal("MG66_GRUPPO_MG55"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_SGRUPPO_MG56"))) {
                        item.SottoGruppo = reader.GetString(reader.GetOrdinal("MG66_SGRUPPO_MG56"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUPFIS_MG61"))) {
                        item.GruppoFiscale = reader.GetString(reader.GetOrdinal("MG66_GRUPFIS_MG61"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_MARCA_MG64"))) {
                        item.Marca = reader.GetString(reader.GetOrdinal("MG66_MARCA_MG64"));
						} 
						// The four statistical-group properties are set here from the MG66 columns
						// and again further down from the MG74 to MG77 description columns. When a
						// later column is not NULL it replaces the value stored here; when it is
						// NULL, this value stays.
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUSTAT1_MG74"))) {
                        item.DescrizioneGruppoStatistico1 = reader.GetString(reader.GetOrdinal("MG66_GRUSTAT1_MG74"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUSTAT2_MG75"))) {
                        item.DescrizioneGruppoStatistico2 = reader.GetString(reader.GetOrdinal("MG66_GRUSTAT2_MG75"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUSTAT3_MG76"))) {
                        item.DescrizioneGruppoStatistico3 = reader.GetString(reader.GetOrdinal("MG66_GRUSTAT3_MG76"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_GRUSTAT4_MG77"))) {
                        item.DescrizioneGruppoStatistico4 = reader.GetString(reader.GetOrdinal("MG66_GRUSTAT4_MG77"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODINTERNO"))) {
                        item.CodInterno = reader.GetString(reader.GetOrdinal("MG66_CODINTERNO"));
						} 
						// The fictitious-item indicator and the decimal-count columns that follow
						// are read as decimals. They are copied as returned, with no rounding or
						// range check.
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_INDFITTIZIO"))) {
                        item.IndFittizio = reader.GetDecimal(reader.GetOrdinal("MG66_INDFITTIZIO"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DECIMALICOLLI"))) {
                        item.DecimaliColli = reader.GetDecimal(reader.GetOrdinal("DECIMALICOLLI"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DECIMALIQTA1"))) {
                        item.DecimaliQta1 = reader.GetDecimal(reader.GetOrdinal("DECIMALIQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DECIMALIQTA2"))) {
                        item.DecimaliQta2 = reader.GetDecimal(reader.GetOrdinal("DECIMALIQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DECIMALIVALUTA"))) {
                        item.DecimaliValuta = reader.GetDecimal(reader.GetOrdinal("DECIMALIVALUTA"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DECIMALIIMPORTIVALUTA"))) {
                        item.DecimaliImportiValuta = reader.GetDecimal(reader.GetOrdinal("DECIMALIIMPORTIVALUTA"));
						} 
						// FLAG1 and FLAG2 are read as decimals and stored unchanged, with no
						// interpretation on this side.
						if (!reader.IsDBNull(reader.GetOrdinal("FLAG1"))) {
                        item.Flag1 = reader.GetDecimal(reader.GetOrdinal("FLAG1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("FLAG2"))) {
                        item.Flag2 = reader.GetDecimal(reader.GetOrdinal("FLAG2"));
						} 
						// The two unit costs and the cost description come straight from the
						// procedure. This method does no arithmetic on any of the values it reads.
						if (!reader.IsDBNull(reader.GetOrdinal("COSTOUN1"))) {
                        item.CostoUn1 = reader.GetDecimal(reader.GetOrdinal("COSTOUN1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("COSTOUN2"))) {
                        item.CostoUn2 = reader.GetDecimal(reader.GetOrdinal("COSTOUN2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DESCCOSTO"))) {
                        item.DescCosto = reader.GetString(reader.GetOrdinal("DESCCOSTO"));
						} 
						// From here on the load and unload columns come in groups: quantity in the
						// first unit, quantity in the second unit, and a value. Each column is
						// copied to the matching property on its own, and no totals are
						// cross-checked here.
						if (!reader.IsDBNull(reader.GetOrdinal("CARICO1"))) {
                        item.Carico1 = reader.GetDecimal(reader.GetOrdinal("CARICO1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARICO2"))) {
                        item.Carico2 = reader.GetDecimal(reader.GetOrdinal("CARICO2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCARICO1"))) {
                        item.Scarico1 = reader.GetDecimal(reader.GetOrdinal("SCARICO1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCARICO2"))) {
                        item.Scarico2 = reader.GetDecimal(reader.GetOrdinal("SCARICO2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("VALCAR"))) {
                        item.ValCar = reader.GetDecimal(reader.GetOrdinal("VALCAR"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("VALSCAR"))) {
                        item.ValScar = reader.GetDecimal(reader.GetOrdinal("VALSCAR"));
						} 
						// QGIACINI1 and QGIACINI2 go to the properties named QGiacInt1 and
						// QGiacInt2. The current, effective and physical stock columns that follow
						// map one to one by name.
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACINI1"))) {
                        item.QGiacInt1 = reader.GetDecimal(reader.GetOrdinal("QGIACINI1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACATT1"))) {
                        item.QGiacAtt1 = reader.GetDecimal(reader.GetOrdinal("QGIACATT1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACEFF1"))) {
                        item.QGiacEff1 = reader.GetDecimal(reader.GetOrdinal("QGIACEFF1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACFIS1"))) {
                        item.QGiacFis1 = reader.GetDecimal(reader.GetOrdinal("QGIACFIS1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACINI2"))) {
                        item.QGiacInt2 = reader.GetDecimal(reader.GetOrdinal("QGIACINI2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACATT2"))) {
                        item.QGiacAtt2 = reader.GetDecimal(reader.GetOrdinal("QGIACATT2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACEFF2"))) {
                        item.QGiacEff2 = reader.GetDecimal(reader.GetOrdinal("QGIACEFF2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACFIS2"))) {
                        item.QGiacFis2 = reader.GetDecimal(reader.GetOrdinal("QGIACFIS2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACXXX1"))) {
                        item.QGiacXXX1 = reader.GetDecimal(reader.GetOrdinal("QGIACXXX1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACXXX2"))) {
                        item.QGiacXXX2 = reader.GetDecimal(reader.GetOrdinal("QGIACXXX2"));
						} 
						// The stock value, the opening stock value and the running totals of loads
						// and unloads are read as returned, with no derivation between them.
						if (!reader.IsDBNull(reader.GetOrdinal("GIACVAL"))) {
                        item.GiacVal = reader.GetDecimal(reader.GetOrdinal("GIACVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("VALGIACINI"))) {
                        item.ValGiacIni = reader.GetDecimal(reader.GetOrdinal("VALGIACINI"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CMGIACINI1"))) {
                        item.CMGiacIni1 = reader.GetDecimal(reader.GetOrdinal("CMGIACINI1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTCARQTA1"))) {
                        item.TotCarQta1 = reader.GetDecimal(reader.GetOrdinal("TOTCARQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTCARVAL"))) {
                        item.TotCarVal = reader.GetDecimal(reader.GetOrdinal("TOTCARVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTSCAQTA1"))) {
                        item.TotScarQta1 = reader.GetDecimal(reader.GetOrdinal("TOTSCAQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTSCAVAL"))) {
                        item.TotScarVal = reader.GetDecimal(reader.GetOrdinal("TOTSCAVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CMGIACINI2"))) {
                        item.CMGiacIni2 = reader.GetDecimal(reader.GetOrdinal("CMGIACINI2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTCARQTA2"))) {
                        item.TotCarQta2 = reader.GetDecimal(reader.GetOrdinal("TOTCARQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("TOTSCAQTA2"))) {
                        item.TotScarQta2 = reader.GetDecimal(reader.GetOrdinal("TOTSCAQTA2"));
						} 
						// The load groups from here to the second-library loads each add a qty1,
						// qty2 and value triple per movement kind. Adding a new kind means adding
						// three more IsDBNull checks in the same pattern.
						if (!reader.IsDBNull(reader.GetOrdinal("CARFORQTA1"))) {
                        item.CarForQta1 = reader.GetDecimal(reader.GetOrdinal("CARFORQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARFORQTA2"))) {
                        item.CarForQta2 = reader.GetDecimal(reader.GetOrdinal("CARFORQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARFORVAL"))) {
                        item.CarForVal = reader.GetDecimal(reader.GetOrdinal("CARFORVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARPRODQTA1"))) {
                        item.CarProdQta1 = reader.GetDecimal(reader.GetOrdinal("CARPRODQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARPRODQTA2"))) {
                        item.CarProdQta2 = reader.GetDecimal(reader.GetOrdinal("CARPRODQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARPRODVAL"))) {
                        item.CarProdVal = reader.GetDecimal(reader.GetOrdinal("CARPRODVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVCLIQTA1"))) {
                        item.CarcLavCliQta1 = reader.GetDecimal(reader.GetOrdinal("CARCLAVCLIQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVCLIQTA2"))) {
                        item.CarcLavCliQta2 = reader.GetDecimal(reader.GetOrdinal("CARCLAVCLIQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVCLIVAL"))) {
                        item.CarcLavCliVal = reader.GetDecimal(reader.GetOrdinal("CARCLAVCLIVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVFORQTA1"))) {
                        item.CarcLavForQta1 = reader.GetDecimal(reader.GetOrdinal("CARCLAVFORQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVFORQTA2"))) {
                        item.CarcLavForQta2 = reader.GetDecimal(reader.GetOrdinal("CARCLAVFORQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARCLAVFORVAL"))) {
                        item.CarcLavForVal = reader.GetDecimal(reader.GetOrdinal("CARCLAVFORVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARESORCLIQTA1"))) {
                        item.CaresorCliQta1 = reader.GetDecimal(reader.GetOrdinal("CARESORCLIQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARESORCLIQTA2"))) {
                        item.CaresorCliQta2 = reader.GetDecimal(reader.GetOrdinal("CARESORCLIQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARESORCLIVAL"))) {
                        item.CaresorCliVal = reader.GetDecimal(reader.GetOrdinal("CARESORCLIVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CAROMAGQTA1"))) {
                        item.CarOmagQta1 = reader.GetDecimal(reader.GetOrdinal("CAROMAGQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CAROMAGQTA2"))) {
                        item.CarOmagQta2 = reader.GetDecimal(reader.GetOrdinal("CAROMAGQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CAROMAGVAL"))) {
                        item.CarOmagVal = reader.GetDecimal(reader.GetOrdinal("CAROMAGVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARTRASFQTA1"))) {
                        item.CarTrasfQta1 = reader.GetDecimal(reader.GetOrdinal("CARTRASFQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARTRASFQTA2"))) {
                        item.CarTrasfQta2 = reader.GetDecimal(reader.GetOrdinal("CARTRASFQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARTRASFVAL"))) {
                        item.CarTrasfVal = reader.GetDecimal(reader.GetOrdinal("CARTRASFVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARGENQTA1"))) {
                        item.CarGenQta1 = reader.GetDecimal(reader.GetOrdinal("CARGENQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARGENQTA2"))) {
                        item.CarGenQta2 = reader.GetDecimal(reader.GetOrdinal("CARGENQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARGENVAL"))) {
                        item.CarGenVal = reader.GetDecimal(reader.GetOrdinal("CARGENVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARSOSTQTA1"))) {
                        item.CarSostQta1 = reader.GetDecimal(reader.GetOrdinal("CARSOSTQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARSOSTQTA2"))) {
                        item.CarSostQta2 = reader.GetDecimal(reader.GetOrdinal("CARSOSTQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARSOSTVAL"))) {
                        item.CarSostVal = reader.GetDecimal(reader.GetOrdinal("CARSOSTVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB1QTA1"))) {
                        item.CarLib1Qta1 = reader.GetDecimal(reader.GetOrdinal("CARLIB1QTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB1QTA2"))) {
                        item.CarLib1Qta2 = reader.GetDecimal(reader.GetOrdinal("CARLIB1QTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB1VAL"))) {
                        item.CarLib1Val = reader.GetDecimal(reader.GetOrdinal("CARLIB1VAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB2QTA1"))) {
                        item.CarLib2Qta1 = reader.GetDecimal(reader.GetOrdinal("CARLIB2QTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB2QTA2"))) {
                        item.CarLib2Qta2 = reader.GetDecimal(reader.GetOrdinal("CARLIB2QTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("CARLIB2VAL"))) {
                        item.CarLib2Val = reader.GetDecimal(reader.GetOrdinal("CARLIB2VAL"));
						} 
						// The unload groups mirror the load groups with the same triple layout.
						// Their order here does not matter, since each column is located by name
						// rather than by position.
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB2QTA1"))) {
                        item.ScaLib2Qta1 = reader.GetDecimal(reader.GetOrdinal("SCALIB2QTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB2QTA2"))) {
                        item.ScaLib2Qta2 = reader.GetDecimal(reader.GetOrdinal("SCALIB2QTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB2VAL"))) {
                        item.ScaLib2Val = reader.GetDecimal(reader.GetOrdinal("SCALIB2VAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB1QTA1"))) {
                        item.ScaLib1Qta1 = reader.GetDecimal(reader.GetOrdinal("SCALIB1QTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB1QTA2"))) {
                        item.ScaLib1Qta2 = reader.GetDecimal(reader.GetOrdinal("SCALIB1QTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCALIB1VAL"))) {
                        item.ScaLib1Val = reader.GetDecimal(reader.GetOrdinal("SCALIB1VAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASOSTQTA1"))) {
                        item.ScaSostQta1 = reader.GetDecimal(reader.GetOrdinal("SCASOSTQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASOSTQTA2"))) {
                        item.ScaSostQta2 = reader.GetDecimal(reader.GetOrdinal("SCASOSTQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASOSTVAL"))) {
                        item.ScaSostVal = reader.GetDecimal(reader.GetOrdinal("SCASOSTVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCATRASFQTA1"))) {
                        item.ScaTrasfQta1 = reader.GetDecimal(reader.GetOrdinal("SCATRASFQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCATRASFQTA2"))) {
                        item.ScaTrasfQta2 = reader.GetDecimal(reader.GetOrdinal("SCATRASFQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCATRASFVAL"))) {
                        item.ScaTrasfVal = reader.GetDecimal(reader.GetOrdinal("SCATRASFVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAGENERQTA1"))) {
                        item.ScaGenerQta1 = reader.GetDecimal(reader.GetOrdinal("SCAGENERQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAGENERQTA2"))) {
                        item.ScaGenerQta2 = reader.GetDecimal(reader.GetOrdinal("SCAGENERQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAGENERVAL"))) {
                        item.ScaGenerVal = reader.GetDecimal(reader.GetOrdinal("SCAGENERVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAPRODQTA1"))) {
                        item.ScaProdQta1 = reader.GetDecimal(reader.GetOrdinal("SCAPRODQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAPRODQTA2"))) {
                        item.ScaProdQta2 = reader.GetDecimal(reader.GetOrdinal("SCAPRODQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAPRODVAL"))) {
                        item.ScaProdVal = reader.GetDecimal(reader.GetOrdinal("SCAPRODVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVFORQTA1"))) {
                        item.ScaCLavForQta1 = reader.GetDecimal(reader.GetOrdinal("SCACLAVFORQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVFORQTA2"))) {
                        item.ScaCLavForQta2 = reader.GetDecimal(reader.GetOrdinal("SCACLAVFORQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVFORVAL"))) {
                        item.ScaCLavForVal = reader.GetDecimal(reader.GetOrdinal("SCACLAVFORVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVCLIQTA1"))) {
                        item.ScaCLavCliQta1 = reader.GetDecimal(reader.GetOrdinal("SCACLAVCLIQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVCLIQTA2"))) {
                        item.ScaCLavCliQta2 = reader.GetDecimal(reader.GetOrdinal("SCACLAVCLIQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCACLAVCLIVAL"))) {
                        item.ScaCLavCliVal = reader.GetDecimal(reader.GetOrdinal("SCACLAVCLIVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAOMAGQTA1"))) {
                        item.ScaOmagQta1 = reader.GetDecimal(reader.GetOrdinal("SCAOMAGQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAOMAGQTA2"))) {
                        item.ScaOmagQta2 = reader.GetDecimal(reader.GetOrdinal("SCAOMAGQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAOMAGVAL"))) {
                        item.ScaOmagVal = reader.GetDecimal(reader.GetOrdinal("SCAOMAGVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASCARTQTA1"))) {
                        item.ScaScartQta1 = reader.GetDecimal(reader.GetOrdinal("SCASCARTQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASCARTQTA2"))) {
                        item.ScaScartQta2 = reader.GetDecimal(reader.GetOrdinal("SCASCARTQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCASCARTVAL"))) {
                        item.ScaScartVal = reader.GetDecimal(reader.GetOrdinal("SCASCARTVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAVENQTA1"))) {
                        item.ScaVenQta1 = reader.GetDecimal(reader.GetOrdinal("SCAVENQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAVENQTA2"))) {
                        item.ScaVenQta2 = reader.GetDecimal(reader.GetOrdinal("SCAVENQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCAVENVAL"))) {
                        item.ScaVenVal = reader.GetDecimal(reader.GetOrdinal("SCAVENVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCARESORFORQTA1"))) {
                        item.ScaResorForQta1 = reader.GetDecimal(reader.GetOrdinal("SCARESORFORQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCARESORFORQTA2"))) {
                        item.ScaResorForQta2 = reader.GetDecimal(reader.GetOrdinal("SCARESORFORQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("SCARESORFORVAL"))) {
                        item.ScaResorForVal = reader.GetDecimal(reader.GetOrdinal("SCARESORFORVAL"));
						} 
						// The entry and exit columns for visible-account and deposit movements
						// follow the same triple layout. The four repair and rental pairs after
						// them carry quantities only, without a value column.
						if (!reader.IsDBNull(reader.GetOrdinal("ENTCVISQTA1"))) {
                        item.EntcvisQta1 = reader.GetDecimal(reader.GetOrdinal("ENTCVISQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("ENTCVISQTA2"))) {
                        item.EntcvisQta2 = reader.GetDecimal(reader.GetOrdinal("ENTCVISQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("ENTCVISVAL"))) {
                        item.EntcvisVal = reader.GetDecimal(reader.GetOrdinal("ENTCVISVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCCVISQTA1"))) {
                        item.UscCVisQta1 = reader.GetDecimal(reader.GetOrdinal("USCCVISQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCCVISQTA2"))) {
                        item.UscCVisQta2 = reader.GetDecimal(reader.GetOrdinal("USCCVISQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCCVISVAL"))) {
                        item.UscCVisVal = reader.GetDecimal(reader.GetOrdinal("USCCVISVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("ENCDEPQTA1"))) {
                        item.EncdepQta1 = reader.GetDecimal(reader.GetOrdinal("ENCDEPQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("ENCDEPQTA2"))) {
                        item.EncdepQta2 = reader.GetDecimal(reader.GetOrdinal("ENCDEPQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("ENCDEPVAL"))) {
                        item.EncdepVal = reader.GetDecimal(reader.GetOrdinal("ENCDEPVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCDEPQTA1"))) {
                        item.UscDepQta1 = reader.GetDecimal(reader.GetOrdinal("USCDEPQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCDEPQTA2"))) {
                        item.UscDepQta2 = reader.GetDecimal(reader.GetOrdinal("USCDEPQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("USCDEPVAL"))) {
                        item.UscDepVal = reader.GetDecimal(reader.GetOrdinal("USCDEPVAL"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QENTCRIPQTA1"))) {
                        item.QEntCRipQta1 = reader.GetDecimal(reader.GetOrdinal("QENTCRIPQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QENTCRIPQTA2"))) {
                        item.QEntCRipQta2 = reader.GetDecimal(reader.GetOrdinal("QENTCRIPQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QUSCCRIPQTA1"))) {
                        item.QUscCRipQta1 = reader.GetDecimal(reader.GetOrdinal("QUSCCRIPQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QUSCCRIPQTA2"))) {
                        item.QUscCRipQta2 = reader.GetDecimal(reader.GetOrdinal("QUSCCRIPQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QENCNOLOQTA1"))) {
                        item.QEncnoloQta1 = reader.GetDecimal(reader.GetOrdinal("QENCNOLOQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QENCNOLOQTA2"))) {
                        item.QEncnoloQta2 = reader.GetDecimal(reader.GetOrdinal("QENCNOLOQTA2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QUSCNOLOQTA1"))) {
                        item.QUscnoloQta1 = reader.GetDecimal(reader.GetOrdinal("QUSCNOLOQTA1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QUSCNOLOQTA2"))) {
                        item.QUscnoloQta2 = reader.GetDecimal(reader.GetOrdinal("QUSCNOLOQTA2"));
						} 
						// The four ABC classification codes are strings. A NULL leaves the
						// matching property at its default.
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODABCRIMAN"))) {
                        item.CodABCRiman = reader.GetString(reader.GetOrdinal("MG66_CODABCRIMAN"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODABCVEND"))) {
                        item.CodABCVend = reader.GetString(reader.GetOrdinal("MG66_CODABCVEND"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODABCACQ"))) {
                        item.CodABCAcq = reader.GetString(reader.GetOrdinal("MG66_CODABCACQ"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_CODABCPROD"))) {
                        item.CodABCProd = reader.GetString(reader.GetOrdinal("MG66_CODABCPROD"));
						} 
						// The location code and description come as strings, and the price divisor
						// and divided cost as decimals.
						if (!reader.IsDBNull(reader.GetOrdinal("COD_UBICAZIONE"))) {
                        item.CodiceUbicazione = reader.GetString(reader.GetOrdinal("COD_UBICAZIONE"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DESC_UBICAZIONE"))) {
                        item.DescrizioneUbicazione = reader.GetString(reader.GetOrdinal("DESC_UBICAZIONE"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("DIVISORE_PREZZO"))) {
                        item.DivisorePrezzo = reader.GetDecimal(reader.GetOrdinal("DIVISORE_PREZZO"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("COSTODIVPR"))) {
                        item.CostoDiVPR = reader.GetDecimal(reader.GetOrdinal("COSTODIVPR"));
						} 
						// The descriptions of the family, subfamily, group, subgroup, fiscal group
						// and brand come from their own columns, separate from the code columns
						// read earlier into Famiglia, Gruppo and the others.
						if (!reader.IsDBNull(reader.GetOrdinal("MG53_DESCRFAM"))) {
                        item.DescrizioneFamiglia = reader.GetString(reader.GetOrdinal("MG53_DESCRFAM"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG54_DESCRSFAM"))) {
                        item.DescrizioneSottofamiglia = reader.GetString(reader.GetOrdinal("MG54_DESCRSFAM"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG55_DESCRGRUPPO"))) {
                        item.DescrizioneGruppo = reader.GetString(reader.GetOrdinal("MG55_DESCRGRUPPO"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG56_DESCRSGRUPPO"))) {
                        item.DescrizioneSottogruppo = reader.GetString(reader.GetOrdinal("MG56_DESCRSGRUPPO"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG61_DESCRGRUFIS"))) {
                        item.DescrizioneGruppoFiscale = reader.GetString(reader.GetOrdinal("MG61_DESCRGRUFIS"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG64_DESCRMARCA"))) {
                        item.DescrizioneMarca = reader.GetString(reader.GetOrdinal("MG64_DESCRMARCA"));
						} 
						// These four assignments overwrite the statistical-group properties
						// already filled from the MG66 columns above. Moving them above those
						// reads would change which value wins when both columns are non-NULL.
						if (!reader.IsDBNull(reader.GetOrdinal("MG74_DESGRUSTAT1"))) {
                        item.DescrizioneGruppoStatistico1 = reader.GetString(reader.GetOrdinal("MG74_DESGRUSTAT1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG75_DESGRUSTAT2"))) {
                        item.DescrizioneGruppoStatistico2 = reader.GetString(reader.GetOrdinal("MG75_DESGRUSTAT2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG76_DESGRUSTAT3"))) {
                        item.DescrizioneGruppoStatistico3 = reader.GetString(reader.GetOrdinal("MG76_DESGRUSTAT3"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("MG77_DESGRUSTAT4"))) {
                        item.DescrizioneGruppoStatistico4 = reader.GetString(reader.GetOrdinal("MG77_DESGRUSTAT4"));
						} 
						// The inventory-at-zero-price flag and the three lot flags are read as
						// decimals and kept unchanged.
						if (!reader.IsDBNull(reader.GetOrdinal("MG66_FLGINVPRE0"))) {
                        item.FlagInventariatoPrezzo0 = reader.GetDecimal(reader.GetOrdinal("MG66_FLGINVPRE0"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("FLG_DETTLOTTI"))) {
                        item.FlagDettaglioLotti = reader.GetDecimal(reader.GetOrdinal("FLG_DETTLOTTI"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("FLG_QUADLOT1"))) {
                        item.FlagQuadLotti1 = reader.GetDecimal(reader.GetOrdinal("FLG_QUADLOT1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("FLG_QUADLOT2"))) {
                        item.FlagQuadLotti2 = reader.GetDecimal(reader.GetOrdinal("FLG_QUADLOT2"));
						} 
						// The blocked stock quantities for both units are read here. For the two
						// blocked order quantities, only QODF in the first unit and QODP in both
						// units are read.
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACBLOC1"))) {
                        item.QGiacBloc1 = reader.GetDecimal(reader.GetOrdinal("QGIACBLOC1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QGIACBLOC2"))) {
                        item.QGiacBloc2 = reader.GetDecimal(reader.GetOrdinal("QGIACBLOC2"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QODFBLOC1"))) {
                        item.QODFBloc1 = reader.GetDecimal(reader.GetOrdinal("QODFBLOC1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QODPBLOC1"))) {
                        item.QODPBloc1 = reader.GetDecimal(reader.GetOrdinal("QODPBLOC1"));
						} 
						if (!reader.IsDBNull(reader.GetOrdinal("QODPBLOC2"))) {
                        item.QODPBloc2 = reader.GetDecimal(reader.GetOrdinal("QODPBLOC2"));
						} 
						// The same instance goes into both collections, so the stamping loop below
						// also changes the objects held by result.
						result.Add(item);
						elaborati.Add(item);
					}
					// Return values and output parameters become readable once the reader is
					// closed. Both checks below depend on this call coming first.
					reader.Close();
					// The return code is read again now that it is available. A nonzero value
					// throws before the output values are copied, and the rows gathered so far are
					// discarded with the set.
					if (Convert.ToInt32(returnValue.Value) != 0) {
						throw new InvalidOperationException("Errore stored RicalcoloGiacenze (SPMG_INTINV)");
					}
					// Every mapped row gets the same two output values. With zero rows the loop
					// does not run and the outputs are never read.
					foreach (var elaborato in elaborati) {
                        // Convert.ToDecimal maps a null Value to 0 but throws for DBNull.Value. If
                        // the procedure leaves this output as NULL and at least one row was read,
                        // this line throws.
                        elaborato.NumeroListinoElaborato = Convert.ToDecimal(p2.Value);
                        // The string output is converted with Convert.ToString and assigned to
                        // each row.
                        elaborato.SiglaElaborata = Convert.ToString(p3.Value);
					}
				} else {
					// A nonzero return code already available before the rows are read ends up
					// here. The caller gets an exception and no rows, even if the reader has rows.
					throw new InvalidOperationException("Errore stored RicalcoloGiacenze (SPMG_INTINV)");
				}
			}
            // The set is returned only on the success path, after the reader is closed and every
            // row has been stamped with the output values.
            return result;
        }
		/// <summary>
		/// The base class requires this override. It returns a fixed string, so the name does not
		/// depend on instance state or on the current session.
		/// </summary>
		protected override string MetaDataBizName {
			get {
				return "GiacenzaMGBiz";
			}
		}
	}
}
