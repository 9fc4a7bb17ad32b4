/*
 * Fills a DeterminaContropartitaConfig with data about an article, a customer or supplier, a
 * document and a phase, then hands it to ContropartitaMGBizDal to get the counterpart account code
 * for the company in the session. The company comes from the session's CompanyCode, parsed on each
 * use, and an empty code counts as zero. Each CambiaXxxOnConfig method writes its own set of
 * config properties and leaves the others as they were, so they can run in any order. They must
 * all run before DeterminaContropartita, because the DAL reads the config only when that call is
 * made.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Functional;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.Alyante.MG_TabelleModulo;

    /// <summary>
    /// Business entry point for counterpart lookup. The public constructor is marked obsolete with
    /// the error flag, so writing `new ContropartitaMGBiz()` does not compile and instances have to
    /// come from BizFactory.
    /// </summary>
    public class ContropartitaMGBiz : BaseBiz<ContropartitaMG, ContropartitaMG.ContropartitaMGKey, ContropartitaMGSet>, IContropartitaMGBiz
    {
        #region Logger
        /// <summary>
        /// Shared by all instances; the only message logged here is the one for a call made without
        /// a company code.
        /// </summary>
        private static ILogManager logger = FrameworkServices.Logger;
        #endregion

        #region Informations
        public static class Informations
        {
            /// <summary>
            /// Same text as MetaDataBizName here and in ContropartitaMGBizDal; keep the three in
            /// step.
            /// </summary>
            public const string BizName = "ContropartitaMGBiz";
        }
        #endregion

        #region ObsoleteConstructor
        /// <summary>
        /// ERROR - Use BizFactory to create new instances
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ContropartitaMGBiz()
        {
        }
        #endregion

        #region Dal
        /// <summary>
        /// Casts the base CurrentDal on each access; if the base supplies a DAL of another type,
        /// the cast throws InvalidCastException.
        /// </summary>
        private ContropartitaMGBizDal CurrentTypedDal
        {
            get
            {
                return (ContropartitaMGBizDal)this.CurrentDal;
            }
        }
        #endregion

        #region MetaDataBizName
        protected override string MetaDataBizName
        {
            get
            {
                return "ContropartitaMGBiz";
            }
        }
        #endregion

        #region Properties
        /// <summary>
        /// Re-read from the session on every access, so a change of company takes effect at once.
        /// For example, "12" gives 12m, while null or "" gives 0. A non-numeric code makes
        /// Decimal.Parse throw FormatException. Callers use 0 to mean that no company is set.
        /// </summary>
        private decimal Ditta
        {
            get
            {
                if (!String.IsNullOrEmpty(FrameworkServices.Session.UserConfiguration.CompanyCode))
                {
                    return Decimal.Parse(FrameworkServices.Session.UserConfiguration.CompanyCode);
                }
                else
                {
                    return 0;
                }
            }
        }

        #endregion

        /// <summary>
        /// Determines the "contropartita" (counterpart) for a transaction. This method passes the configuration class
        /// to the DataAccessLayer.
        /// </summary>
        /// <param name="config">configuration class. See ../Biz/Interfaces/DeterminaContropartitaConfig.cs for more information
        /// on this class structure</param>
        /// <returns>the code of the counterpart</returns>
        /// <seealso cref="SolraDex.Alyante.MG_TabelleModulo.DeterminaContropartitaConfig"/>
        public String DeterminaContropartita(Alyante.MG_TabelleModulo.DeterminaContropartitaConfig config)
        {
            // With no company this logs the error and returns an empty string instead of throwing.
            // The DAL also returns an empty string when no counterpart is found, so the caller
            // gets the same value in both cases.
            if (Ditta == 0)
            {
                if (logger.IsErrorEnabled())
                {
                    logger.Error("ContropartitaMGBiz.DeterminaContropartita is called when CompanyCode is not set!");
                }
                return String.Empty;
            }
            // The DAL parses CompanyCode again itself and does not use this property.
            return CurrentTypedDal.DeterminaContropartitaImplementation(config);
        }

        #region CambioOnConfig

        /// <summary>
        /// Changes and sets the on the passed configuration object the informations about
        /// the passed articolo
        /// </summary>
        /// <param name="config">DeterminaContropartitaConfig configuration object</param>
        /// <param name="codiceArticolo">code of the articolo</param>
        public void CambiaArticoloOnConfig(Alyante.MG_TabelleModulo.DeterminaContropartitaConfig config, String codiceArticolo)
        {
            // An empty article code leaves the config untouched.
            if (String.IsNullOrEmpty(codiceArticolo))
            {
                return;
            }

            // Throws rather than returning, because the article key below needs a company.
            if (Ditta == 0)
            {
                throw new InvalidOperationException("ContropartitaBiz.DeterminaContropartita is called when CompanyCode is not set!");
            }

            // A new factory is created on each call. The article is read by the composite key of
            // company and article code.
            BizFactory factory = new BizFactory();
            var articoloMGBiz = factory.CreateBiz<IArticoloMGBiz>();
            ArticoloMG articoloMG = articoloMGBiz.Read(new ArticoloMG.ArticoloMGKey { Ditta = Ditta, CodiceArticoloMG = codiceArticolo });

            // If no article matches, the config is left as it was and no error is raised.
            if (articoloMG != null)
            {
                config.CodiceArticolo = articoloMG.CodiceArticoloMG;

                // Each linked record is copied only when present. Otherwise the property keeps its
                // earlier value, which may come from a previous call for a different article.
                if (articoloMG.FamigliaMG != null)
                {
                    config.CodiceFamiglia = articoloMG.FamigliaMG.CodFam;
                }

                if (articoloMG.SottoFamigliaMG != null)
                {
                    config.CodiceSottoFamiglia = articoloMG.SottoFamigliaMG.CodSfam;
                }

                if (articoloMG.GruppoArticoliMG != null)
                {
                    config.CodiceGruppo = articoloMG.GruppoArticoliMG.CodGruppo;
                }

                if (articoloMG.SottoGruppoArticoliMG != null)
                {
                    config.CodiceSottoGruppo = articoloMG.SottoGruppoArticoliMG.CodSgruppo;
                }

                if (articoloMG.MarcaMG != null)
                {
                    config.Marca = articoloMG.MarcaMG.CodMarca;
                }

                if (articoloMG.ArticoloDatoProduzioneMG != null)
                {
                    config.TipoProd = articoloMG.ArticoloDatoProduzioneMG.TipoprodPd20;
                }

                // Unlike the linked codes, both categories are always overwritten when the article
                // exists, and null becomes an empty string.
                config.CategoriaContropartitaArt1 = articoloMG.Codcat1Mga2 == null ? String.Empty : articoloMG.Codcat1Mga2;
                config.CategoriaContropartitaArt2 = articoloMG.Codcat2Mga2 == null ? String.Empty : articoloMG.Codcat2Mga2;
            }
        }

        /// <summary>
        /// Changes and sets the on the passed configuration object the informations about
        /// the passed clifor
        /// </summary>
        /// <param name="config">DeterminaContropartitaConfig configuration object</param>
        /// <param name="codiceClifor">code of the clifor</param>
        /// <param name="tipoCF">Type of clifor</param>
        public void CambiaCliForOnConfig(Alyante.MG_TabelleModulo.DeterminaContropartitaConfig config, Decimal codiceClifor, Decimal tipoCF)
        {
            // A code of zero means no customer or supplier, and the config is left untouched.
            if (codiceClifor == 0)
            {
                return;
            }

            BizFactory factory = new BizFactory();
            var clifMGBiz = factory.CreateBiz<IClienteFornitoreMGBiz>();
            // Ditta is used here without the zero check done for articles, so with no company the
            // read runs with company 0. tipoCF only selects the record and is not copied into
            // config.TipoCF.
            ClienteFornitoreMG clifMG = clifMGBiz.Read(new ClienteFornitoreMG.ClienteFornitoreMGKey { DittaCg18 = Ditta, CliFor = codiceClifor, TipoCf = tipoCF });

            if (clifMG != null)
            {
                config.CodiceCliFor = clifMG.CliFor;

                if (clifMG.SedeCO != null)
                {
                    config.Sede = clifMG.SedeCO.Codice;
                }

                // Unlike the other links, Intermedio is always overwritten: it is set to -1 when
                // the customer has no intermediary record.
                config.Intermedio = (clifMG.Intermedio != null) ? clifMG.Intermedio.Intermedio : -1;

                if (clifMG.AgenteMG != null)
                {
                    // The agent's Id is cast to decimal to fit the config property.
                    config.Agente = (decimal)clifMG.AgenteMG.Id;
                }
                if (clifMG.CondizionePagamentoCO != null)
                {
                    config.CondizionePagamento = clifMG.CondizionePagamentoCO.CodPag;
                }

                // The classification codes follow the same rule: each is copied only when its
                // linked record is present.
                if (clifMG.DatiClassificazione.MacAreaMG != null)
                {
                    config.Macroarea = clifMG.DatiClassificazione.MacAreaMG.CodiceMacroarea;
                }

                if (clifMG.DatiClassificazione.AreaMG != null)
                {
                    config.Area = clifMG.DatiClassificazione.AreaMG.CodiceAreaMG;
                }

                if (clifMG.DatiClassificazione.ZonaMG != null)
                {
                    config.Zona = clifMG.DatiClassificazione.ZonaMG.CodiceZona;
                }

                if (clifMG.DatiClassificazione.Raggruppamento1MG != null)
                {
                    config.Raggruppamento1 = clifMG.DatiClassificazione.Raggruppamento1MG.CodRaggrcf1;
                }

                if (clifMG.DatiClassificazione.Raggruppamento2MG != null)
                {
                    config.Raggruppamento2 = clifMG.DatiClassificazione.Raggruppamento2MG.CodRaggrcf2;
                }

                if (clifMG.DatiClassificazione.Raggruppamento3MG != null)
                {
                    config.Raggruppamento3 = clifMG.DatiClassificazione.Raggruppamento3MG.CodRaggrcf3;
                }

                // Copied as it is, so a null value reaches the config unchanged.
                config.CodiceDestinatario = clifMG.DatiClassificazione.Coddestprev;

                if (clifMG.DatiClassificazione.MacroCategoriaMG != null)
                {
                    config.MacroCategoria = clifMG.DatiClassificazione.MacroCategoriaMG.Macrocat;
                }

                if (clifMG.DatiClassificazione.CategoriaMG != null)
                {
                    config.Categoria = clifMG.DatiClassificazione.CategoriaMG.Categ;
                }

                if (clifMG.DatiClassificazione.SottoCategoriaMG != null)
                {
                    config.SottoCategoria = clifMG.DatiClassificazione.SottoCategoriaMG.Sottcat;
                }

                // Null becomes an empty string, so the procedure receives "" rather than null.
                config.CategoriaContropartitaCliente = clifMG.CodcatMga3 == null ? String.Empty : clifMG.CodcatMga3;

                // FlgInterCompany is stored in FlgInterGruppo and sent to the procedure as
                // @FLGINTERGRUPPO.
                config.FlgInterGruppo = clifMG.FlgInterCompany;
            }
        }

        /// <summary>
        /// Sets on the passed configuration object the anagrafica documento ditta informations
        /// for the current company and for the passed codiceDocumento and indPers
        /// </summary>
        /// <param name="config">DeterminaContropartitaConfig configuration object</param>
        /// <param name="codiceDocumento">code of the document</param>
        /// <param name="indPers">IndPers of the document</param>
        public void CambiaAnagraficaDocumentoDittaOnConfig(Alyante.MG_TabelleModulo.DeterminaContropartitaConfig config, String codiceDocumento, Int32 indPers)
        {
            // An empty document code skips the lookup, and the five document properties keep their
            // values.
            if (String.IsNullOrEmpty(codiceDocumento))
            {
                return;
            }

            // Creates a DAL of its own instead of using CurrentTypedDal. If the company code is
            // empty, the DAL method throws InvalidOperationException.
            var dal = new ContropartitaMGBizDal();

            // These defaults are written to the config when no row matches or a column is NULL.
            // For example, a missing row sets CodiceDeposito to "" and TipoDocumento to 0,
            // overwriting earlier values.
            String codDeposito = String.Empty;
            String sezionale = String.Empty;
            String causaleContabile = String.Empty;
            Decimal tipoDoc = 0;
            Decimal tipoSDoc = 0;

            // The document code and indPers together identify the row, and the company is added
            // inside the DAL.
            dal.GetAnagraficaDocumentoDittaInfos(codiceDocumento, indPers, ref codDeposito, ref sezionale, ref causaleContabile, ref tipoDoc, ref tipoSDoc);

            config.CodiceDeposito = codDeposito;
            config.Sezionale = sezionale;
            config.CausaleContabile = causaleContabile;
            config.TipoDocumento = tipoDoc;
            config.SottoTipoDocumento = tipoSDoc;
        }

        /// <summary>
        /// Fills out phase information on the configuration object
        /// </summary>
        /// <param name="config">Configuration object</param>
        /// <param name="codiceFase">phase's code</param>
        public void CambiaCodiceFaseOnConfig(Alyante.MG_TabelleModulo.DeterminaContropartitaConfig config, Decimal codiceFase)
        {
            // CodiceFase is set before the lookup, so it stays set even if the lookup throws.
            config.CodiceFase = codiceFase;
            ContropartitaMGBizDal dal = new ContropartitaMGBizDal();
            // GruppoFase becomes "" when the company has no grouping row for this phase.
            config.GruppoFase = dal.GetGruppoFaseByCodiceFase(codiceFase);
        }

        #endregion
    }
}
