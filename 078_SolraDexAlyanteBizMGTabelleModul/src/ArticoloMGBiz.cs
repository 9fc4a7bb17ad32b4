/*
 * Reads articles with checks that depend on the warehouse code-management setting, which the
 * constructor loads once, and reads then publishes articles for acquisition callers.
 * ReadImplementation accepts only an empty deserialization level when that setting is 0. It then
 * rewrites explicit levels so the DatoDescrizione relation is loaded, and in the 0 mode links the
 * subfamily, group and subgroup lookups. It returns null for an article that fails
 * article-specific validation. The Read overloads that take returnIfNotValid set the shared
 * _returnIfNotValid flag for one call only, so ReadAndPublish also gets invalid articles.
 * HandlePublishing then fills a missing option description and publishes and reloads the article.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.Alyante.MG_TabelleModulo;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Services;
using System.Collections;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common.Messages;
using System.Data;
using System.Data.SqlClient;
using SolraDex.AlyCE.DataAccess;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    /// <summary>
    /// Business object for ArticoloMG on the DMS base. Direct use of the public constructor does
    /// not compile because it is marked obsolete as an error, so instances come from BizFactory.
    /// </summary>
    public class ArticoloMGBiz : BaseBizWithDMS<ArticoloMG, ArticoloMG.ArticoloMGKey, ArticoloMGSet>,
        IArticoloMGBiz
    {
        #region Nested types

        public static class Informations
        {
            public const string BizName = "ArticoloMGBiz";
        }

        #endregion

        #region Variables
        /// <summary>
        /// Copied from the warehouse parameters in PartialConstructor. A value of 0 makes
        /// ReadImplementation reject any non-empty level and link the lookups by their own codes.
        /// </summary>
        private decimal _gestioneCodiceParlante;
        /// <summary>
        /// True only while a Read overload with returnIfNotValid runs, and reset in its finally
        /// block. While it is true, validation is skipped and stored levels are not checked.
        /// </summary>
        private bool _returnIfNotValid;
        #endregion

        #region Partial functions

        /// <summary>
        /// Runs from the constructor and stops construction when the session is missing. It also
        /// stops when the warehouse parameters configuration is missing or of another type, because
        /// the as-cast then yields null.
        /// </summary>
        private void PartialConstructor()
        {
            var session = FrameworkServices.Session;
            if (session == null)
            {
                throw (new InvalidOperationException("Expected NOT NULL Session"));
            }
            var parConfig = session.ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo") as IParametriMagazzinoAppConfigInfoContract;
            if (parConfig == null)
            {
                throw (new InvalidOperationException("Expected NOT NULL IParametriMagazzinoAppConfigInfoContract"));
            }
            _gestioneCodiceParlante = parConfig.ParametriMagazzino.GestioneCodiceParlante;
        }

        #endregion

        #region Overide section

        /// <summary>
        /// Read an Article method.
        /// </summary>
        /// <param name="key">Key of ArticoloMG</param>
        /// <param name="dlevel">Level of the data</param>
        /// <exception cref="System.ApplicationException">If use a not empty Dlevel in a Free configuration</exception>
        /// <returns>The searched Article.</returns>
        protected override ArticoloMG ReadImplementation(ArticoloMG.ArticoloMGKey key, IDeserializationLevel dlevel)
        {
            // The check compares the exact runtime type, so any level whose type is not exactly
            // EmptyDlevel is rejected in this mode, including a derived type.
            if (_gestioneCodiceParlante == 0 && dlevel.GetType() != typeof(EmptyDlevel))
            {
                throw (new ApplicationException("In Free configuration you can't use dlevel!"));
            }

            // Must run before the base read, because it may replace dlevel with a stored level
            // that includes DatoDescrizione.
            HandleDLevel(ref dlevel);

            ArticoloMG articolo = base.ReadImplementation(key, dlevel);

            // A missing article returns null without any lookup linking or validation.
            if (articolo == null) return articolo;

            // In this mode the subfamily, group and subgroup keys carry only their own code and
            // the company. Every parent code is left empty, so they do not depend on the article's
            // family.
            if (_gestioneCodiceParlante == 0)
            {
                // Dominio => SfamMG
                articolo.SetExternal_SottoFamigliaMG_FromKey(new SottoFamigliaMG.SottoFamigliaMGKey()
                {
                    CodFamMg53 = string.Empty,
                    CodSfam = articolo.SfamMg54,
                    DittaCg18 = articolo.Ditta
                });

                //Dominio => GruppoMg
                articolo.SetExternal_GruppoArticoliMG_FromKey(new GruppoArticoliMG.GruppoArticoliMGKey()
                {
                    CodFamMg53 = string.Empty,
                    CodSfamMg54 = string.Empty,
                    CodGruppo = articolo.GruppoMg55,
                    DittaCg18 = articolo.Ditta
                });

                //Dominio => SgruppoMg
                articolo.SetExternal_SottoGruppoArticoliMG_FromKey(new SottoGruppoArticoliMG.SottoGruppoArticoliMGKey()
                {
                    CodFamMg53 = string.Empty,
                    CodSfamMg54 = string.Empty,
                    CodGruppoMg55 = string.Empty,
                    CodSgruppo = articolo.SgruppoMg56,
                    DittaCg18 = articolo.Ditta
                });

            }

            // Callers that asked for invalid articles get the article back unvalidated.
            if (_returnIfNotValid)
                return articolo;

            IList<ValidationResult> errorMessages = new List<ValidationResult>();
            articolo.Validate(errorMessages);
            // Only results that implement IArticoloValidationResultContract make the read return
            // null. If the only error is one of another type, the article is still returned.
            if (errorMessages.Any(x => x is IArticoloValidationResultContract))
            {
                if (Logger.IsInfoEnabled())
                {
                    // The message joins every validation result, not only the article-specific
                    // ones, and is built only when Info logging is on.
                    string message = string.Format("Read an ArticoloMG with key {0} but is not valid for this reasons: {1}", key, string.Join(" | ", errorMessages));
                    Logger.Info(message);
                }
                return null;
            }
            return articolo;
        }

        /// <summary>
        /// Ensures the deserialization level loads the DatoDescrizione relation, which publishing
        /// needs; skipped for a null level, and stored levels are only checked when validity is enforced.
        /// </summary>
        private void HandleDLevel(ref IDeserializationLevel dlevel)
        {
            if (dlevel == null) return;

            // Stored levels are checked, never replaced. Their Name must match a public static
            // field of DeserializationLeveles whose string contains both DatoDescrizione and [*].
            // Otherwise an InvalidOperationException ends the read.
            if (dlevel is IStoredDlevel && !_returnIfNotValid)
            {
                Type t = typeof(ArticoloMG.Informations.DeserializationLeveles);
                var dlevelName = ((IStoredDlevel)dlevel).Name;

                System.Reflection.FieldInfo fieldInfo = t.GetField(dlevelName, System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.Public);

                if (fieldInfo == null)
                {
                    var message = string.Format("Cannot find property {0} in DeserializationLeveles class of ArticoloMG.", dlevelName);
                    throw new InvalidOperationException(message);
                }

                // The field is read as a static value and cast to string, so a field of another
                // type fails with InvalidCastException.
                var fieldValue = (string)fieldInfo.GetValue(null);

                if (fieldValue == null || !fieldValue.Contains("DatoDescrizione") || !fieldValue.Contains("[*]"))
                {
                    var message = string.Format("Invalid deserialization level {0} for deserialization name {1}. Internal relation [DatoDescrizione] is mandatory.", fieldValue, dlevelName);
                    throw new InvalidOperationException(message);
                }
            }
            else if (dlevel is IExplicitDlevel)
            {
                IExplicitDlevel explicitDlevel = dlevel as IExplicitDlevel;
                // Because dlevel is passed by ref, the caller's variable receives the mapped
                // stored level. RootOnly gains DatoDescrizione only. The external and internal
                // variants map to the level that also includes external relations. Any other level
                // name passes through unchanged.
                switch (explicitDlevel.Level)
                {
                    case "RootOnly":
                        dlevel = (IDeserializationLevel)new StoredDlevel(ArticoloMG.Informations.DeserializationLeveles.DL_ArticoloMG_DatoDescrizione);
                        break;
                    case "RootAndExternalOnly":
                    case "RootAndInternalOnly":
                        dlevel = (IDeserializationLevel)new StoredDlevel(ArticoloMG.Informations.DeserializationLeveles.DL_ArticoloMG_WithExternal_DatoDescrizione);
                        break;
                    default:
                        break;
                }
            }
        }

        /// <summary>
        /// Setting the flag in try and clearing it in finally limits its effect to this one call,
        /// even when Read throws.
        /// </summary>
        public ArticoloMG Read(ArticoloMG.ArticoloMGKey key, string deserializationName, bool returnIfNotValid)
        {
            try
            {
                _returnIfNotValid = returnIfNotValid;
                return Read(key, deserializationName);
            }
            finally
            {
                _returnIfNotValid = false;
            }
        }

        /// <summary>
        /// Same flag handling as the overload with a deserialization name, reading with the default
        /// level.
        /// </summary>
        public ArticoloMG Read(ArticoloMG.ArticoloMGKey key, bool returnIfNotValid)
        {
            try
            {
                _returnIfNotValid = returnIfNotValid;
                return Read(key);
            }
            finally
            {
                _returnIfNotValid = false;
            }
        }

        /// <summary>
        /// Questo metodo effettua la lettura/creazione di un articolo e la relativa pubblicazione.
        /// Il metodo è pensato per essere utilizzato dalle SDK di acquisizione.
        /// La descrizione opzione viene ricalcolata in caso di opzione.
        /// L'oggetto articolo viene ricreato da principio dal pubblicatore.
        /// </summary>
        public ArticoloMG ReadAndPublish(ArticoloMG.ArticoloMGKey key, string deserializationName)
        {
            // Reads with validation off, so an article that fails validation can still be
            // published.
            var articolo = Read(key, deserializationName, true);
            return HandlePublishing(articolo);
        }

        /// <summary>
        /// Returns null for a null input, or when publishing fails after the session's errors have
        /// been taken.
        /// </summary>
        private ArticoloMG HandlePublishing(ArticoloMG articolo)
        {
            if (articolo == null)
                return articolo;

            // Only an article with an option code and no description rows gets a computed row;
            // existing rows are kept as they are.
            if (!string.IsNullOrWhiteSpace(articolo.OpzioneMg5e) &&
                !articolo.DatoDescrizione.Any())
            {
                var article = articolo.DatoDescrizione.AddNewEntity();
                article.CurrentKey.DittaCg18 = articolo.Ditta;
                article.CurrentKey.CodArtMg66 = articolo.CodiceArticoloMG;
                article.CurrentKey.OpzioneMg5e = articolo.OpzioneMg5e;
                // The new row's language key is four spaces, while the service call below gets an
                // empty language code.
                article.CurrentKey.LinguaMg52 = "    ";

                // The option descriptions are read back from desArtParams after
                // CalcolaDescrizioneOpzione and copied into the new row.
                var desArtParams = new DesArtParams(articolo.CodiceArticoloMG)
                {
                    CodiceOpzione = articolo.OpzioneMg5e,
                    CodiceLingua = "",
                    Prelevamento = PrelevamentoDescrizioneArticoloBase.ArticoloMasterAdministrator,
                    FlagMemorizzazioneSuDataBase = false,
                    TipoCliFor = articolo.TipoClifor,
                    CodiceCliFor = articolo.CodiceCliFor
                };

                IArticoloService articoloService = new ArticoloService();
                articoloService.CalcolaDescrizioneOpzione(desArtParams);
                article.Descart = desArtParams.DescrizioneArticoloOpzione;
                article.Descartest = desArtParams.DescrizioneAggiuntivaArticoloOpzione;
            }

            // articolo is passed by ref, so on success the caller gets whatever instance the
            // publisher leaves in it.
            var result = PublishAndReload(ref articolo);

            if (result)
            {
                return articolo;
            }

            // Errors are taken from the bag even when Debug logging is off; the loop only logs
            // them, stopping at once if Debug is disabled.
            var messages = ServerSession.Current.MessageBag.TakeErrors();
            foreach (var message in messages)
            {
                if (!Logger.IsDebugEnabled()) break;

                Logger.Debug(message.Description);
            }
            return null;
        }

        public ArticoloMG ReadAndPublish(ArticoloMG.ArticoloMGKey key)
        {
            // Same flow as the named-level overload, with the default level.
            var articolo = Read(key, true);
            return HandlePublishing(articolo);
        }
        #endregion

        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ArticoloMGBiz() : base()
        {
            // Loads the code-management setting that every later read depends on.
            this.PartialConstructor();
        }

        /// <summary>
        /// Matches Informations.BizName.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "ArticoloMGBiz"; }
        }
    }
}
