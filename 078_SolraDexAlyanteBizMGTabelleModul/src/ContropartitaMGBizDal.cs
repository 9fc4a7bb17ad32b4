/*
 * Runs the database side of counterpart determination for the company held in the session's
 * CompanyCode. DeterminaContropartitaImplementation sends each config property as a named
 * parameter to the stored procedure SPMG_CONTROPARTITE and returns the Contropartita column of the
 * first row, or an empty string. GetAnagraficaDocumentoDittaInfos and GetGruppoFaseByCodiceFase
 * run parameterized SELECTs that supply the document and phase data ContropartitaMGBiz copies into
 * the config before the procedure runs. The class has no fields: each method parses the company
 * code and opens its own wrapped connection inside a using block.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Functional;
    using System.Linq;
    using System.Text;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Interop.Generic;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.Alyante.MG_TabelleModulo;
    /// <summary>
    /// The methods are internal, so only code in this assembly, such as ContropartitaMGBiz, can
    /// call them.
    /// </summary>
    public class ContropartitaMGBizDal : BaseDal<ContropartitaMG, ContropartitaMG.ContropartitaMGKey, ContropartitaMGSet>
    {
        /// <summary>
        /// A parameterless constructor, which lets ContropartitaMGBiz create instances directly
        /// with new.
        /// </summary>
        public ContropartitaMGBizDal()
        {
        }

        /// <summary>
        /// Must stay equal to the name returned by ContropartitaMGBiz.
        /// </summary>
        protected override string MetaDataBizName
        {
            get
            {
                return "ContropartitaMGBiz";
            }
        }

        /// <summary>
        /// Return anagrafica documento ditta with the passed codiceDocumento and indPers
        /// </summary>
        /// <param name="codiceDocumento">code of the document</param>
        /// <param name="indPers">IndPers of the document</param>
        internal void GetAnagraficaDocumentoDittaInfos(String codiceDocumento, Int32 indPers, ref String codDeposito, ref String sezionale, ref String causaleContabile, ref Decimal tipoDoc, ref Decimal tipoSDoc)
        {
            var companyCode = FrameworkServices.Session.UserConfiguration.CompanyCode;

            // An empty company code throws InvalidOperationException, and a non-numeric one makes
            // Decimal.Parse throw FormatException.
            if (String.IsNullOrEmpty(companyCode))
            {
                throw new InvalidOperationException("ContropartitaBizDal.GetAnagraficaDocumentoDittaInfos is called when company code isn't set!");
            }

            var ditta = Decimal.Parse(companyCode);

            var session = FrameworkServices.Session;
            var provider = session.ConnectionProvider;

            // The wrapper is disposed when the block ends, including when an exception is thrown.
            using (var connWrapper = provider.Wrap())
            {
                var conn = connWrapper.Connection;
                var cmd = conn.CreateCommand();
                // Joins the per-company document settings (MG3G) with the document definition
                // (MG36) on document code and IndStaPer. CAUCONT takes MG36_CAUSCONT when
                // MG3G_INDREGCON is 99 and MG3G_CAUSCONT otherwise, so a company row with
                // INDREGCON 99 gets the document's own causale. NOLOCK reads without taking shared
                // locks.
                cmd.CommandText =
@"SELECT MG3G_DEPDEFAULT_MG58, MG3G_SEZDEFAULT, CASE WHEN MG3G_INDREGCON=99 THEN MG36_CAUSCONT ELSE MG3G_CAUSCONT END AS CAUCONT,
                CASE WHEN MG3G_INDREGMAGAZ=99 THEN MG36_CAUSMAG ELSE MG3G_CAUSMAG END AS CAUMAG , MG36_TIPODOC, MG36_STIPODOC FROM MG3G_DOCDITTA WITH (NOLOCK)
                INNER JOIN MG36_DOCUMENTI WITH (NOLOCK) ON MG36_CODDOCUM=MG3G_CODDOCUM_MG36 AND MG36_INDSTAPER=MG3G_INDSTAPER_MG36
                WHERE MG3G_DITTA_CG18= @ditta AND MG3G_INDSTAPER_MG36= @indpers AND MG3G_CODDOCUM_MG36= @codicedocumento";

                // The company is sent as a decimal and indPers as an int, matching how they were
                // parsed and passed.
                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "@ditta";
                parameter.Value = ditta;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@indpers";
                parameter.Value = indPers;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "codiceDocumento";
                parameter.Value = codiceDocumento;
                cmd.Parameters.Add(parameter);

                // Only the first row is read; if more than one row matches, the rest are ignored.
                using (var reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        // Columns are found by name, so their order in the SELECT does not matter,
                        // but the CAUCONT alias must keep its spelling.
                        if (!reader.IsDBNull(reader.GetOrdinal("MG3G_DEPDEFAULT_MG58")))
                        {
                            codDeposito = reader.GetString(reader.GetOrdinal("MG3G_DEPDEFAULT_MG58"));
                        }

                        if (!reader.IsDBNull(reader.GetOrdinal("MG3G_SEZDEFAULT")))
                        {
                            sezionale = reader.GetString(reader.GetOrdinal("MG3G_SEZDEFAULT"));
                        }

                        if (!reader.IsDBNull(reader.GetOrdinal("CAUCONT")))
                        {
                            causaleContabile = reader.GetString(reader.GetOrdinal("CAUCONT"));
                        }

                        // GetDecimal expects a decimal column; a column of another type makes it
                        // throw InvalidCastException.
                        if (!reader.IsDBNull(reader.GetOrdinal("MG36_TIPODOC")))
                        {
                            tipoDoc = reader.GetDecimal(reader.GetOrdinal("MG36_TIPODOC"));
                        }

                        if (!reader.IsDBNull(reader.GetOrdinal("MG36_STIPODOC")))
                        {
                            tipoSDoc = reader.GetDecimal(reader.GetOrdinal("MG36_STIPODOC"));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Determines the "contropartita" (counterpart) for an entrace in the accounting journal.
        /// This methos builds a list of generic parameters from the various objects in the configuration parameter
        /// and passes it to the method that determines the 'contropartita'
        /// </summary>
        /// <param name="config">the <see cref="SolraDex.Alyante.MG_TabelleModulo.DeterminaContropartitaConfig"/> configuration. All needed properties must be set.
        /// Properties that can be null/empty or the default values are documented in the object itself </param>
        /// <remarks><para>Any property of the config object can be set (i.e. made not null/empty and different from a the default initialization value)
        /// anytime before calling this method.</para>
        /// <para>Note that exceptions will be thrown only if the parameters that the config contains cannot be null for any reason (e.g. CompanyCode)
        /// but a null value is passed.</para>
        /// </remarks>
        /// <returns>the code of the accounting account to be used for the balance</returns>
        /// <exception cref="System.ArgumentNullException">thrown when any of the parameters below cannot be null
        /// <list type="bullet">
        ///     <item>CompanyCode</item>
        /// </list>
        /// </exception>
        /// <seealso cref="SolraDex.Alyante.MG_TabelleModulo.DeterminaContropartitaConfig"/>
        internal String DeterminaContropartitaImplementation(DeterminaContropartitaConfig config)
        {
            // Returned unchanged when the procedure gives no row or a NULL value.
            String contropartita = String.Empty;

            // There is no empty check here, so callers must make sure a company is set;
            // ContropartitaMGBiz does this through its Ditta test. A null code makes Decimal.Parse
            // throw ArgumentNullException, and "" makes it throw FormatException.
            Decimal ditta = Decimal.Parse(FrameworkServices.Session.UserConfiguration.CompanyCode);

            IConnectionProvider provider = FrameworkServices.Session.ConnectionProvider;

            using (var connection = provider.Wrap())
            {
                var conn = connection.Connection;

                var cmd = conn.CreateCommand();
                // Runs as a stored procedure call, so each parameter name below must match a
                // parameter the procedure declares.
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.CommandText = "SPMG_CONTROPARTITE";

                // Declared to receive the procedure's integer return code.
                var parameterReturn = cmd.CreateParameter();
                parameterReturn.ParameterName = "@RETURN_VALUE";
                parameterReturn.Direction = System.Data.ParameterDirection.ReturnValue;
                parameterReturn.DbType = System.Data.DbType.Int32;
                parameterReturn.Precision = 2;
                parameterReturn.Scale = 0;
                cmd.Parameters.Add(parameterReturn);

                // Sent as 0 in both directions, in and out.
                var parameterStatus = cmd.CreateParameter();
                parameterStatus.ParameterName = "@STATO";
                parameterStatus.Direction = System.Data.ParameterDirection.InputOutput;
                parameterStatus.Precision = 2;
                parameterStatus.Scale = 0;
                parameterStatus.Value = 0;
                cmd.Parameters.Add(parameterStatus);

                var parameterDitta = cmd.CreateParameter();
                parameterDitta.ParameterName = "@DITTA";
                parameterDitta.Value = ditta;
                cmd.Parameters.Add(parameterDitta);

                // The article group (code, brand, family, subfamily, group, subgroup, both
                // categories, product type) comes from CambiaArticoloOnConfig.
                var parameterCodiceArticolo = cmd.CreateParameter();
                parameterCodiceArticolo.ParameterName = "@CODICEARTICOLO";
                parameterCodiceArticolo.Value = config.CodiceArticolo;
                cmd.Parameters.Add(parameterCodiceArticolo);

                var parameterMarca = cmd.CreateParameter();
                parameterMarca.ParameterName = "@MARCA";
                parameterMarca.Value = config.Marca;
                cmd.Parameters.Add(parameterMarca);

                var parameterFamiglia = cmd.CreateParameter();
                parameterFamiglia.ParameterName = "@FAMIGLIA";
                parameterFamiglia.Value = config.CodiceFamiglia;
                cmd.Parameters.Add(parameterFamiglia);

                var parameterSottofam = cmd.CreateParameter();
                parameterSottofam.ParameterName = "@SOTTOFAMIGLIA";
                parameterSottofam.Value = config.CodiceSottoFamiglia;
                cmd.Parameters.Add(parameterSottofam);

                var parameterCodGruppo = cmd.CreateParameter();
                parameterCodGruppo.ParameterName = "@GRUPPO";
                parameterCodGruppo.Value = config.CodiceGruppo;
                cmd.Parameters.Add(parameterCodGruppo);

                var parameterCodSgruppo = cmd.CreateParameter();
                parameterCodSgruppo.ParameterName = "@SOTTOGRUPPO";
                parameterCodSgruppo.Value = config.CodiceSottoGruppo;
                cmd.Parameters.Add(parameterCodSgruppo);

                var parameterCatContropartitaArticolo1 = cmd.CreateParameter();
                parameterCatContropartitaArticolo1.ParameterName = "@CATEGORIACONTROPARTITAARTICOLO1";
                parameterCatContropartitaArticolo1.Value = config.CategoriaContropartitaArt1;
                cmd.Parameters.Add(parameterCatContropartitaArticolo1);

                var parameterCatContropartitaArticolo2 = cmd.CreateParameter();
                parameterCatContropartitaArticolo2.ParameterName = "@CATEGORIACONTROPARTITAARTICOLO2";
                parameterCatContropartitaArticolo2.Value = config.CategoriaContropartitaArt2;
                cmd.Parameters.Add(parameterCatContropartitaArticolo2);

                var parameterTipoprod = cmd.CreateParameter();
                parameterTipoprod.ParameterName = "@TIPOPRODOTTO";
                parameterTipoprod.Value = config.TipoProd;
                cmd.Parameters.Add(parameterTipoprod);

                // config.TipoCF is not set by any ContropartitaMGBiz helper; the caller must set
                // it.
                var parameterTipoCF = cmd.CreateParameter();
                parameterTipoCF.ParameterName = "@TIPOCF";
                parameterTipoCF.Value = config.TipoCF;
                cmd.Parameters.Add(parameterTipoCF);

                // The customer and supplier values from here to @FLGINTERGRUPPO come from
                // CambiaCliForOnConfig. For example, @INTERMEDIO is -1 when the customer has no
                // intermediary.
                var parameterCodCF = cmd.CreateParameter();
                parameterCodCF.ParameterName = "@CODICECF";
                parameterCodCF.Value = config.CodiceCliFor;
                cmd.Parameters.Add(parameterCodCF);
                                
                var parameterIntermedio = cmd.CreateParameter();
                parameterIntermedio.ParameterName = "@INTERMEDIO";
                parameterIntermedio.Value = config.Intermedio;
                cmd.Parameters.Add(parameterIntermedio);

                var parameterContoPag = cmd.CreateParameter();
                parameterContoPag.ParameterName = "@CONDPAG";
                parameterContoPag.Value = config.CondizionePagamento;
                cmd.Parameters.Add(parameterContoPag);

                // The procedure parameter is @AGENTE1, filled from config.Agente.
                var parameterAgente = cmd.CreateParameter();
                parameterAgente.ParameterName = "@AGENTE1";
                parameterAgente.Value = config.Agente;
                cmd.Parameters.Add(parameterAgente);

                var parameterSede = cmd.CreateParameter();
                parameterSede.ParameterName = "@SEDE";
                parameterSede.Value = config.Sede;
                cmd.Parameters.Add(parameterSede);

                var parameterRagg1 = cmd.CreateParameter();
                parameterRagg1.ParameterName = "@RAGGRCF1";
                parameterRagg1.Value = config.Raggruppamento1;
                cmd.Parameters.Add(parameterRagg1);

                var parameterRagg2 = cmd.CreateParameter();
                parameterRagg2.ParameterName = "@RAGGRCF2";
                parameterRagg2.Value = config.Raggruppamento2;
                cmd.Parameters.Add(parameterRagg2);

                var parameterRagg3 = cmd.CreateParameter();
                parameterRagg3.ParameterName = "@RAGGRCF3";
                parameterRagg3.Value = config.Raggruppamento3;
                cmd.Parameters.Add(parameterRagg3);

                var parameterMacroArea = cmd.CreateParameter();
                parameterMacroArea.ParameterName = "@MACROAREA";
                parameterMacroArea.Value = config.Macroarea;
                cmd.Parameters.Add(parameterMacroArea);

                var parameterArea = cmd.CreateParameter();
                parameterArea.ParameterName = "@AREA";
                parameterArea.Value = config.Area;
                cmd.Parameters.Add(parameterArea);

                var parameterZona = cmd.CreateParameter();
                parameterZona.ParameterName = "@ZONA";
                parameterZona.Value = config.Zona;
                cmd.Parameters.Add(parameterZona);

                var parameterMacroCat = cmd.CreateParameter();
                parameterMacroCat.ParameterName = "@MACROCATEGORIA";
                parameterMacroCat.Value = config.MacroCategoria;
                cmd.Parameters.Add(parameterMacroCat);

                var parameterCategoria = cmd.CreateParameter();
                parameterCategoria.ParameterName = "@CATEGORIA";
                parameterCategoria.Value = config.Categoria;
                cmd.Parameters.Add(parameterCategoria);

                var parameterSottocat = cmd.CreateParameter();
                parameterSottocat.ParameterName = "@SOTTOCATEGORIA";
                parameterSottocat.Value = config.SottoCategoria;
                cmd.Parameters.Add(parameterSottocat);

                // The names differ here: CategoriaContropartitaCliente goes to
                // @CATEGORIACONTROPARTITACLIFOR, and CodiceDestinatario goes to @DESTINAZIONE just
                // below.
                var parameterContropartecliente = cmd.CreateParameter();
                parameterContropartecliente.ParameterName = "@CATEGORIACONTROPARTITACLIFOR";
                parameterContropartecliente.Value = config.CategoriaContropartitaCliente;
                cmd.Parameters.Add(parameterContropartecliente);

                var parameterDestinazione = cmd.CreateParameter();
                parameterDestinazione.ParameterName = "@DESTINAZIONE";
                parameterDestinazione.Value = config.CodiceDestinatario;
                cmd.Parameters.Add(parameterDestinazione);

                var parameterInter = cmd.CreateParameter();
                parameterInter.ParameterName = "@FLGINTERGRUPPO";
                parameterInter.Value = config.FlgInterGruppo;
                cmd.Parameters.Add(parameterInter);

                // CambiaAnagraficaDocumentoDittaOnConfig uses the document code only as a lookup
                // key and never writes config.CodiceDocumento. That method does set TipoDocumento,
                // SottoTipoDocumento, CausaleContabile, CodiceDeposito and Sezionale.
                var parameterCodDoc = cmd.CreateParameter();
                parameterCodDoc.ParameterName = "@CODICEDOCUMENTO";
                parameterCodDoc.Value = config.CodiceDocumento;
                cmd.Parameters.Add(parameterCodDoc);

                var parameterTipoDoc = cmd.CreateParameter();
                parameterTipoDoc.ParameterName = "@TIPODOC";
                parameterTipoDoc.Value = config.TipoDocumento;
                cmd.Parameters.Add(parameterTipoDoc);

                var parameterSottoTipoDoc = cmd.CreateParameter();
                parameterSottoTipoDoc.ParameterName = "@SOTTOTIPODOC";
                parameterSottoTipoDoc.Value = config.SottoTipoDocumento;
                cmd.Parameters.Add(parameterSottoTipoDoc);

                var parameterCausaleContabileDoc = cmd.CreateParameter();
                parameterCausaleContabileDoc.ParameterName = "@CAUSALECONTABILE";
                parameterCausaleContabileDoc.Value = config.CausaleContabile;
                cmd.Parameters.Add(parameterCausaleContabileDoc);

                // CategoriaContropartitaDoc and CodiceProgetto are not set by any
                // ContropartitaMGBiz helper; they come only from the caller.
                var parameterCategoriaContropartitaDoc = cmd.CreateParameter();
                parameterCategoriaContropartitaDoc.ParameterName = "@CATEGORIACONTROPARTITADOCUMENTO";
                parameterCategoriaContropartitaDoc.Value = config.CategoriaContropartitaDoc;
                cmd.Parameters.Add(parameterCategoriaContropartitaDoc);

                var parameterCodProg = cmd.CreateParameter();
                parameterCodProg.ParameterName = "@CODICEPROGETTO";
                parameterCodProg.Value = config.CodiceProgetto;
                cmd.Parameters.Add(parameterCodProg);

                var parameterCodFase = cmd.CreateParameter();
                parameterCodFase.ParameterName = "@CODICEFASE";
                parameterCodFase.Value = config.CodiceFase;
                cmd.Parameters.Add(parameterCodFase);

                var parameterCodDep = cmd.CreateParameter();
                parameterCodDep.ParameterName = "@CODICEDEPOSITO";
                parameterCodDep.Value = config.CodiceDeposito;
                cmd.Parameters.Add(parameterCodDep);

                var parameterSezionale = cmd.CreateParameter();
                parameterSezionale.ParameterName = "@SEZIONALE";
                parameterSezionale.Value = config.Sezionale;
                cmd.Parameters.Add(parameterSezionale);

                // GruppoFase, sent as @RAGGRUPPOFASE, is filled by CambiaCodiceFaseOnConfig from
                // the MGA6 lookup below.
                var parameterGruppoFase = cmd.CreateParameter();
                parameterGruppoFase.ParameterName = "@RAGGRUPPOFASE";
                parameterGruppoFase.Value = config.GruppoFase;
                cmd.Parameters.Add(parameterGruppoFase);

                // TipoDocumentoContropartite is a separate property from TipoDocumento, which is
                // sent as @TIPODOC.
                var parameterIndTipoDoc = cmd.CreateParameter();
                parameterIndTipoDoc.ParameterName = "@INDICATORETIPODOCUMENTO";
                parameterIndTipoDoc.Value = config.TipoDocumentoContropartite;
                cmd.Parameters.Add(parameterIndTipoDoc);

                // The project element values, NodoRif, Divisione, Stagione, CausaleP and
                // ArticoloEpu come only from the caller.
                var parameterIndTipoElemProg = cmd.CreateParameter();
                parameterIndTipoElemProg.ParameterName = "@INDICATORETIPOELEMENTOPROGETTO";
                parameterIndTipoElemProg.Value = config.TipoElementoProgetto;
                cmd.Parameters.Add(parameterIndTipoElemProg);

                var parameterCodElemProg = cmd.CreateParameter();
                parameterCodElemProg.ParameterName = "@CODICEELEMENTODIPROGETTO";
                parameterCodElemProg.Value = config.CodiceElementoProgetto;
                cmd.Parameters.Add(parameterCodElemProg);

                var parameterNodoRif = cmd.CreateParameter();
                parameterNodoRif.ParameterName = "@NODORIF";
                parameterNodoRif.Value = config.NodoRif;
                cmd.Parameters.Add(parameterNodoRif);

                var parameterDivisione = cmd.CreateParameter();
                parameterDivisione.ParameterName = "@ID_DIVISIONE";
                parameterDivisione.Value = config.Divisione;
                cmd.Parameters.Add(parameterDivisione);

                var parameterStagione = cmd.CreateParameter();
                parameterStagione.ParameterName = "@ID_STAGIONE";
                parameterStagione.Value = config.Stagione;
                cmd.Parameters.Add(parameterStagione);

                var parameterCausaleP = cmd.CreateParameter();
                parameterCausaleP.ParameterName = "@CAUSALEP";
                parameterCausaleP.Value = config.CausaleP;
                cmd.Parameters.Add(parameterCausaleP);

                var parameterArticoloEpu = cmd.CreateParameter();
                parameterArticoloEpu.ParameterName = "@IdArticoloEpu";
                parameterArticoloEpu.Value = config.ArticoloEpu;
                cmd.Parameters.Add(parameterArticoloEpu);

                // The reader is read once, so only the first result row counts.
                var reader = cmd.ExecuteReader();

                // The result must include a column named Contropartita, otherwise GetOrdinal
                // throws. With no row or a NULL value the method returns "".
                if (reader.Read() && (!reader.IsDBNull(reader.GetOrdinal("Contropartita"))))
                {
                    contropartita = reader.GetString(reader.GetOrdinal("Contropartita"));
                }
            }

            return contropartita;
        }

        /// <summary>
        /// Gets the Category for a Phase's code
        /// </summary>
        /// <param name="codicefase"> code of the phase </param>
        /// <returns>The Category of the Phase</returns>
        internal String GetGruppoFaseByCodiceFase(Decimal codiceFase)
        {
            // The same company guard as the document lookup: an empty code throws
            // InvalidOperationException.
            var companyCode = FrameworkServices.Session.UserConfiguration.CompanyCode;

            if (String.IsNullOrEmpty(companyCode))
            {
                throw new InvalidOperationException("ContropartitaBizDal.GetGruppoFaseByCodiceFase is called when company code isn't set!");
            }

            var ditta = Decimal.Parse(companyCode);

            var session = FrameworkServices.Session;
            var provider = session.ConnectionProvider;

            using (var connWrapper = provider.Wrap())
            {
                var conn = connWrapper.Connection;
                var cmd = conn.CreateCommand();
                // Looks up the grouping code of a phase for the current company. NOLOCK reads
                // without taking shared locks.
                cmd.CommandText = @"SELECT MGA6_CODCAT_MGA5 FROM MGA6_GRUCPARFASE WITH (NOLOCK) WHERE MGA6_DITTA_CG18 = @ditta AND MGA6_CODFASE_PD12 = @codicefase ";

                var parameter = cmd.CreateParameter();
                parameter.ParameterName = "@ditta";
                parameter.Value = ditta;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@codicefase";
                parameter.Value = codiceFase;
                cmd.Parameters.Add(parameter);

                using (var reader = cmd.ExecuteReader())
                {
                    // Only the first row is used; NULL or no row falls through to the empty result
                    // below.
                    if (reader.Read() && (!reader.IsDBNull(reader.GetOrdinal("MGA6_CODCAT_MGA5"))))
                    {
                        return reader.GetString(reader.GetOrdinal("MGA6_CODCAT_MGA5"));
                    }
                }
            }

            // For example, phase 10 with no MGA6 row for the company gives "", which the Biz
            // stores as GruppoFase.
            return String.Empty;
        }
    }
}
