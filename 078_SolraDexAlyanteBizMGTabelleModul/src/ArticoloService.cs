/*
 * Looks up, validates and configures warehouse articles and their variants for the session's
 * company. Articles are found by code or by alternative codes, default values for code segments
 * are computed, variant configurations are enabled or disabled, and option descriptions are built
 * into article descriptions. Most data access goes through biz objects that are created lazily and
 * cached. The rest runs through direct SQL on the session connection or through COM configurator
 * objects. Description building keeps its partial text in instance fields, which
 * CalcolaDescrizioneOpzione sets up before its loops and the language pass reuses. When
 * CheckExternalTransaction has a value, it is copied to a biz before each publish.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using SolraDex.Alyante.MG_TabelleModulo;
using System.Data.Common;
using System.Diagnostics.CodeAnalysis;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Common.Authentication;
using System.Data;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    /// <summary>
    /// A single instance keeps the session, the company code, the cached biz objects and the
    /// description-building fields across calls. No lock guards these fields, so calls made on one
    /// instance at the same time share the same text buffers.
    /// </summary>
    public class ArticoloService : IArticoloService, IServiceActivation, IArticoloServiceContract, IWithTransactionManagement
    {
        /// <summary>
        /// Created in the constructor and used only by the three lazy biz properties, which ask it
        /// for a biz the first time they are read.
        /// </summary>
        private readonly IBizFactory _factory;
        /// <summary>
        /// Warehouse parameters taken from the application configuration in the constructor.
        /// ConfiguraAbilitazioni reads GestioneVariante and the Contesti flags from it.
        /// </summary>
        private readonly IParametroMagazzinoContract _parMag;
        private readonly IEnumerable<IConfigVarianteContract> _configVariante;
        /// <summary>
        /// Company code of the session, converted to decimal once. It fills the Ditta field of
        /// entity keys and the company parameter of several queries. The description methods pass
        /// CompanyCode as a string instead.
        /// </summary>
        private readonly decimal _codiceDitta;
        private ISession _session;
        /// <summary>
        /// Cache for ArticoloBiz. It stays null until the property is first read. The two fields
        /// below play the same role for ConfigArticoloMGBiz and ConfigVarianteBiz.
        /// </summary>
        private IArticoloMGBiz _articoloBiz;
        private IConfigArticoloMGBiz _configArticoloBiz;
        private IConfigVarianteMGBiz _configVarianteBiz;
        /// <summary>
        /// Set once the main description would pass 72 characters. While it is set, every later
        /// concatenated part goes to the overflow text instead of the main text.
        /// </summary>
        private bool _flagUtilizzaDescrizioneAggiuntiva;
        
        /// <summary>
        /// Main description being assembled. CalculateParentDescriptions or a language row sets its
        /// starting value, and option texts are then appended or spliced in. Otherwise it keeps
        /// what earlier calls on this instance left.
        /// </summary>
        private string _descrizioneDaElaborare = string.Empty;
        /// <summary>
        /// Additional description read together with the main one. At the end the overflow text is
        /// put in front of it.
        /// </summary>
        private string _descrizioneAggiuntivaDaElaborare = string.Empty;
        /// <summary>
        /// Language of the MG87 row currently handled by the language pass. It picks the MG5I
        /// translation and is the language used when checking for an existing row.
        /// </summary>
        private string _linguaDaElaborare = string.Empty;
        /// <summary>
        /// Overflow text: option parts that no longer fit in 72 characters, joined with single
        /// spaces.
        /// </summary>
        private string _descrizioneDaInserireInAggiuntiva = string.Empty;

        /// <summary>
        /// When true and a language is requested, an option with no translated text and no grouping
        /// text still takes the base option text. CalculateDowngradeDescrOptItalian recomputes it on
        /// every description calculation.
        /// </summary>
        private bool _gbolDowngradeDescrOptToItalian = true;

        /// <summary>
        /// Needs a session with a UserConfiguration, plus the "ParametriMagazzinoAppConfigInfo"
        /// configuration with non-null warehouse parameters and at least one variant configuration.
        /// Otherwise it throws before the service can be used.
        /// </summary>
        [SuppressMessage("Microsoft.Usage", "CA2208: Instantiate argument exceptions correctly", Justification = "r428285")]
        public ArticoloService()
        {
            this._factory = new BizFactory();
            
            this._session = FrameworkServices.Session;
            if (this._session == null || this._session.UserConfiguration == null)
            {
                throw new MissingMemberException("Session and UserConfiguration are required to reading IParametriMagazzinoContract");
            }

            // Convert.ToDecimal turns a null code into 0 and throws FormatException for a code
            // that is not numeric.
            this._codiceDitta = Convert.ToDecimal(this._session.UserConfiguration.CompanyCode);

            // A direct cast, so a registered configuration of another type throws
            // InvalidCastException rather than reaching the null check.
            var info = (IParametriMagazzinoAppConfigInfoContract)this._session.ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo");
            if (info == null)
            {
                throw new InvalidOperationException("Expected NOT NULL IParametriMagazzinoAppConfigInfoContract");
            }

            this._parMag = info.ParametriMagazzino;
            if (this._parMag == null)
            {
                throw new InvalidOperationException("Expected NOT NULL ParametriMagazzino");
            }

            this._configVariante = info.ConfigurazioniVariante;
            // An empty sequence is rejected the same way as a null one.
            if (this._configVariante == null || !this._configVariante.Any())
            {
                throw new InvalidOperationException("Expected NOT NULL ConfigurazioniVariante");
            }
        }

        /// <summary>
        /// Creates the article biz on first use and reuses it afterwards. If the factory returns
        /// null, it throws on every read until a creation succeeds.
        /// </summary>
        private IArticoloMGBiz ArticoloBiz
        {
            get
            {
                if (this._articoloBiz == null)
                {
                    this._articoloBiz = this._factory.CreateBiz<IArticoloMGBiz>();
                    if (this._articoloBiz == null)
                    {
                        throw new InvalidOperationException("Cannot find IArticoloMGBiz");
                    }
                }

                return this._articoloBiz;
            }
        }

        /// <summary>
        /// Tries each lookup in a fixed order and stops at the first hit: exact code, internal
        /// code, barcode, customer code, then supplier code. The flags in ricercaArticolo.Ricerche
        /// switch each alternative on or off. startCliForLookup is true only when the last lookup
        /// that ran found several customer or supplier matches.
        /// </summary>
        public IArticoloContract DecodeArticoloByRicercaAlternativa(RicercaArticoloParams ricercaArticolo, out bool startCliForLookup)
        {
            var codice = ricercaArticolo.CodiceRicerca;
            var sola66 = ricercaArticolo.CercaSoloInMg66;
            var ric = ricercaArticolo.Ricerche;
            var tipoCF = ricercaArticolo.TipoCF;
            var codiceCF = ricercaArticolo.CodiceCliFor;
            startCliForLookup = false;
            // The exact read uses the company and the code with no option, so a direct article
            // code wins over every alternative code.
            var key = new ArticoloMG.ArticoloMGKey() { Ditta = _codiceDitta, CodiceArticoloMG = codice };
            IArticoloContract result = ArticoloBiz.Read(key, true);
            if (result != null)
            {
                return result;
            }

            if (ric.Alias)
            {
                // Codice interno.
                var specificaParams = new RicercaArticoloSpecificaParams(codice, RicercheAlternativeEnum.CodiceInterno, tipoCF, codiceCF);
                result = this.DecodeArticoloByRicercaAlternativaSpecifica(specificaParams, out startCliForLookup);
            }

            // CercaSoloInMg66 ends the search after the internal-code lookup, so barcode and
            // customer/supplier codes are never tried.
            if (result != null || sola66)
            {
                return result;
            }

            if (ric.BarCode)
            {
                // BarCode.
                var specificaParams = new RicercaArticoloSpecificaParams(codice, RicercheAlternativeEnum.BarCode, ricercaArticolo.TipoCF, ricercaArticolo.CodiceCliFor);
                result = this.DecodeArticoloByRicercaAlternativaSpecifica(specificaParams, out startCliForLookup);
            }

            if (result != null)
            {
                return result;
            }

            if (ric.ArtCli)
            {
                // Codice alternativo cliente.
                var specificaParams = new RicercaArticoloSpecificaParams(codice, RicercheAlternativeEnum.ArticoloCliente, ricercaArticolo.TipoCF, ricercaArticolo.CodiceCliFor);
                result = this.DecodeArticoloByRicercaAlternativaSpecifica(specificaParams, out startCliForLookup);
            }

            // The supplier lookup is skipped after an ambiguous customer match. Null is then
            // returned with startCliForLookup still true, so the caller can open a
            // customer/supplier lookup.
            if (result == null && !startCliForLookup && ric.ArtFor)
            {
                // Codice alternativo fornitore.
                var specificaParams = new RicercaArticoloSpecificaParams(codice, RicercheAlternativeEnum.ArticoloFornitore, ricercaArticolo.TipoCF, ricercaArticolo.CodiceCliFor);
                result = this.DecodeArticoloByRicercaAlternativaSpecifica(specificaParams, out startCliForLookup);
            }

            return result;
        }

        /// <summary>
        /// Runs one alternative lookup. Internal codes and barcodes are searched through
        /// ArticoloBiz, and a barcode hit is read back with its option. Customer and supplier codes
        /// need exactly one matching row to resolve an article.
        /// </summary>
        public IArticoloContract DecodeArticoloByRicercaAlternativaSpecifica(RicercaArticoloSpecificaParams @params, out bool startCliForLookup)
        {
            startCliForLookup = false;
            switch (@params.RicercaAlternativa)
            {
                case RicercheAlternativeEnum.CodiceInterno:
                    {
                        var searchRequest = new SimpleSearchRequestInfo("ArticoloMGSet");
                        searchRequest.AddSearch("Codinterno", @params.CodiceRicerca);
                        var results = this.ArticoloBiz.Search(searchRequest);
                        if (!results.Any())
                        {
                            return null;
                        }

                        // When several articles share the internal code, the first search result
                        // is returned.
                        return (ArticoloMG)results[0];
                    }

                case RicercheAlternativeEnum.BarCode:
                    {
                        var searchRequest = new SimpleSearchRequestInfo("BarCodeArticoloMGSet");
                        searchRequest.AddSearch("CodBarcode", @params.CodiceRicerca);
                        var results = this.ArticoloBiz.Search(searchRequest);
                        if (!results.Any())
                        {
                            return null;
                        }

                        var barCodeArticolo = (BarCodeArticoloMG)results[0];
                        // The barcode row gives both the article code and the option, so the read
                        // returns the article with that option.
                        var key = new ArticoloMG.ArticoloMGKey { Ditta = _codiceDitta, CodiceArticoloMG = barCodeArticolo.CodArtMg66, OpzioneMg5e = barCodeArticolo.OpzioneMg5e };
                        return this.ArticoloBiz.Read(key, true);
                    }

                case RicercheAlternativeEnum.ArticoloCliente:
                case RicercheAlternativeEnum.ArticoloFornitore:
                    {
                        var searchRequest = new SimpleSearchRequestInfo("ClienteFornitoreArticoloMGSet");
                        searchRequest.AddSearch("DittaCg18", this._codiceDitta);
                        searchRequest.AddSearch("Artclifor", @params.CodiceRicerca);

                        // A customer/supplier code narrows the search to that one partner. Without
                        // a code, a non-negative TipoCF is accepted only when it agrees with the
                        // kind of lookup.
                        if (@params.CodiceCliFor > 0)
                        {
                            searchRequest.AddSearch("CliforCg44", @params.CodiceCliFor);
                        }
                        else if (@params.TipoCF >= 0)
                        {
                            // Example: an ArticoloFornitore lookup with TipoCF 0 and no partner
                            // code falls to the else branch and returns null without querying.
                            // TipoCF -1 skips this block and searches every partner.
                            if (@params.TipoCF == 0 && @params.RicercaAlternativa == RicercheAlternativeEnum.ArticoloCliente)
                            {
                                /// 0: TIPOCF serve solo se c'è explicitamente un codice di cliente.
                                /// Fermati qui.
                            }
                            else
                                if (@params.TipoCF == 1 && @params.RicercaAlternativa == RicercheAlternativeEnum.ArticoloFornitore)
                                {
                                    /// 1: TIPOCF serve solo se c'è explicitamente un codice di fornitore.
                                    /// Fermati qui.
                                }
                                else
                                {
                                    return null;
                                }
                        }

                        // TipoCF is added as a filter whenever it is non-negative, even when a
                        // partner code is already set.
                        if (@params.TipoCF >= 0)
                        {
                            searchRequest.AddSearch("TipocfCg44", @params.TipoCF);
                        }

                        var results = this.ArticoloBiz.Search(searchRequest);
                        if (!results.Any())
                        {
                            return null;
                        }

                        // Exactly one match resolves to an article read with the row's code and
                        // option.
                        if (results.Count == 1)
                        {
                            var item = (ClienteFornitoreArticoloMG)results[0];

                            var key = new ArticoloMG.ArticoloMGKey { Ditta = _codiceDitta, CodiceArticoloMG = item.CodArtMg66, OpzioneMg5e = item.OpzioneMg5e };
                            return this.ArticoloBiz.Read(key, true);
                        }
                        else
                        {
                            // Several matches return null with the flag set, and
                            // DecodeArticoloByRicercaAlternativa then stops trying.
                            startCliForLookup = true;
                            return null;
                        }
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        /// <summary>
        /// Lazily created biz for article configuration rows. It serves the subcode search, counter
        /// reads and counter publishes.
        /// </summary>
        private IConfigArticoloMGBiz ConfigArticoloMGBiz
        {
            get
            {
                if (this._configArticoloBiz == null)
                {
                    this._configArticoloBiz = this._factory.CreateBiz<IConfigArticoloMGBiz>();
                    if (this._configArticoloBiz == null)
                    {
                        throw new Exception("Cannot find IConfigArticoloMGBiz");
                    }
                }

                return this._configArticoloBiz;
            }
        }

        /// <summary>
        /// Lazily created biz for variant configurations, used by CreateOpzione to read a variant
        /// and publish new options.
        /// </summary>
        private IConfigVarianteMGBiz ConfigVarianteBiz
        {
            get
            {
                if (this._configVarianteBiz == null)
                {
                    this._configVarianteBiz = this._factory.CreateBiz<IConfigVarianteMGBiz>();
                    if (this._configVarianteBiz == null)
                    {
                        throw new Exception("Cannot find IConfigVarianteBiz");
                    }
                }

                return this._configVarianteBiz;
            }
        }

        #region IWithTransactionManagement Members

        /// <summary>
        /// Null means no preference. A value is copied to the relevant biz just before
        /// EvaluateCounter, DecodeAndPublish and CreateOpzione publish.
        /// </summary>
        bool? IWithTransactionManagement.CheckExternalTransaction
        {
            get;
            set;
        }

        #endregion

        #region IArticoloServiceContract Members

        /// <summary>
        /// Verifica il valore di una configurazione di una variante articolo rispetto alla sua configurazione
        /// </summary>
        /// <param name="subCodeArticolo">Controllo validità del subcodice articolo</param>
        /// <param name="config">configurazione di una variante articolo</param>
        /// <returns><value>true</value> se il suo valore è nei range, <value>false</value> altrimenti</returns>
        public bool ValidateArticoloPart(string subCodeArticolo, IConfigArticoloContract config)
        {
            // A null config throws before the subcode is checked. A blank subcode then counts as
            // valid for every treatment.
            if (config == null)
            {
                throw new ArgumentNullException("config");
            }

            if (string.IsNullOrWhiteSpace(subCodeArticolo))
            {
                return true;
            }

            switch (config.Trattamento)
            {
                case TrattamentoConfigurazione.LibraryOnly:
                    {
                        return true;
                    }

                case TrattamentoConfigurazione.LibraryEsterno:
                    {
                        var requestInfo = new SimpleSearchRequestInfo("SubCodiceArticoloMGSet");
                        requestInfo.AddSearch("ProgRMg6f", config.Progressivo);
                        requestInfo.AddSearch("Subcodice", subCodeArticolo);
                        var result = this.ConfigArticoloMGBiz.Search(requestInfo);
                        // Valid only if SubCodiceArticoloMGSet has a row for this configuration's
                        // Progressivo with exactly this subcode.
                        return result != null && result.Any();
                    }

                default:
                    {
                        // Per il momento restituisco semplicemente true.
                        return true;
                    }
            }
        }

        /// <summary>
        /// Calcolo automatico del default delle configurazioni di un articolo
        /// </summary>
        /// <param name="configs">configurazioni di un articolo</param>
        /// <param name="index">indice della configurazione</param>
        /// <returns>una stringa come default della configurazione</returns>
        public string GetDefaultValue(IEnumerable<IConfigArticoloContract> configs, int index)
        {
            // An empty sequence throws ArgumentNullException just like null. An index outside the
            // list throws from the list indexer.
            if (configs == null || configs.Count() == 0)
            {
                throw new ArgumentNullException("configs");
            }

            // The sequence is copied to a list, so the index follows enumeration order.
            var config = configs.ToList()[index];
            switch (config.Trattamento)
            {
                case TrattamentoConfigurazione.SimpleAuto:
                    {
                        // Auto values are produced only when the segment has neither a previous
                        // nor a current value. Otherwise null leaves the user's value alone.
                        if (!string.IsNullOrEmpty(config.PreviousValue) || !string.IsNullOrEmpty(config.Value))
                        {
                            return null;
                        }

                        return this.EvaluateCounter(config);
                    }

                case TrattamentoConfigurazione.LibraryAuto:
                    {
                        if (!string.IsNullOrEmpty(config.PreviousValue) || !string.IsNullOrEmpty(config.Value))
                        {
                            return null;
                        }

                        return this.GetCodArtIndex(configs, config);
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        #region Private Methods

        // Determino il valori di default incrementando il contatore
        private string EvaluateCounter(IConfigArticoloContract config)
        {
            if (config == null)
            {
                throw new ArgumentNullException("config");
            }

            // The persisted counter moves at most once per config object. Evaluated makes later
            // calls return the same padded value without writing to the database again.
            if (!config.Evaluated)
            {
                // The new value comes from the counter held on the passed config, not from the row
                // just read. A null counter starts at 1.
                var newValue = config.UltimoProgressivo != null ? config.UltimoProgressivo + 1 : (decimal?)1;
                var configArticolo = this.ConfigArticoloMGBiz.Read(new ConfigArticoloMG.ConfigArticoloMGKey { DittaCg18 = this._codiceDitta, ProgR = config.Progressivo });
                configArticolo.UltimoProgressivo = newValue;
                // The external transaction setting is copied before Publish so the counter update
                // joins the caller's transaction when one is indicated.
                var externalTransaction = this as IWithTransactionManagement;
                if (externalTransaction.CheckExternalTransaction.HasValue)
                {
                    this.ConfigArticoloMGBiz.CheckExternalTransaction = externalTransaction.CheckExternalTransaction;
                }

                var res = this.ConfigArticoloMGBiz.Publish(configArticolo);
                if (!res)
                {
                    var message = string.Format("MG6F_ULTPROF update error for subfig of MG6F_DITTA_CG18 {0} and MG6F_PROGR {1}", this._codiceDitta, config.Progressivo);
                    throw new Exception(message);
                }

                // The in-memory counter and the Evaluated flag change only after a successful
                // publish. A failed publish throws and leaves config as it was.
                config.UltimoProgressivo = newValue;
                config.Evaluated = true;
            }

            // Example: counter 41 and Size 5 give 42 and then "00042". Size must be at least the
            // digit count of the counter, because a negative repeat count makes the string
            // constructor throw.
            var lenghRequired = Convert.ToInt32(config.Size);
            return new string('0', lenghRequired - config.UltimoProgressivo.ToString().Length) + config.UltimoProgressivo;
        }

        // Determino l'incremento del base code di un articolo
        // Gli articoli vengono filtrati fino alla variante config e poi il subcode per il variante config viene incrementato a partire dal più alto
        private string GetCodArtIndex(IEnumerable<IConfigArticoloContract> configs, IConfigArticoloContract config)
        {
            if (config == null)
            {
                throw new ArgumentNullException("config");
            }

            var filterLength = 0;
            var filterValue = string.Empty;

            // The prefix is the concatenated values and summed sizes of every configuration before
            // this one. If config is not found in the list, IndexOf gives -1, the loop is skipped,
            // and the query matches all codes.
            int position = configs.ToList().IndexOf(config);
            for (int i = 0; i < position; i++)
            {
                var currConfig = configs.ToList()[i];
                filterLength += Convert.ToInt32(currConfig.Size);
                filterValue += currConfig.Value;
            }

            var res = string.Empty;
            // The query picks the highest existing article code of the company that starts with
            // the prefix. Ordering is descending by code, so the next index follows the largest
            // string.
            using (var c = this._session.ConnectionProvider.Wrap())
            {
                var cn = c.Connection;
                var dbc = cn.CreateCommand();

                dbc.CommandText = "SELECT TOP 1 MG66_CODART " +
                             "FROM MG66_ANAGRART " +
                             "WHERE MG66_DITTA_CG18 = @Ditta AND " +
                             "      LEFT(MG66_CODART, @LeftSize) = @LeftValue " +
                             "ORDER BY MG66_CODART DESC";

                var ditta = dbc.CreateParameter();
                ditta.ParameterName = "@Ditta";
                ditta.Value = this._codiceDitta;
                dbc.Parameters.Add(ditta);

                var leftSize = dbc.CreateParameter();
                leftSize.ParameterName = "@LeftSize";
                leftSize.Value = filterLength;
                dbc.Parameters.Add(leftSize);

                var leftValue = dbc.CreateParameter();
                leftValue.ParameterName = "@LeftValue";
                leftValue.Value = filterValue;
                dbc.Parameters.Add(leftValue);

                var reader = dbc.ExecuteReader();
                var gbolReturn = Convert.ToInt32(config.Size);
                // With no matching code, the first index is 1, left-padded to Size. For example,
                // Size 3 gives "001".
                if (!reader.HasRows)
                {
                    res = new string('0', gbolReturn - 1) + "1";
                }

                while (reader.Read())
                {
                    var value = reader.GetString(0);
                    // Takes the segment right after the prefix. Example: prefix "AB", Size 3 and
                    // top code "AB041XYZ" give "041", so the result is "042". A code shorter than
                    // prefix plus Size makes Substring throw.
                    value = value.Substring(filterLength, gbolReturn);
                    
                    int newValue = 0;
                    // A segment that is not numeric parses as 0, so the result becomes 1 padded.
                    // The padding width is based on the digits of the new value, so a carry keeps
                    // the configured size.
                    Int32.TryParse(value, out newValue);

                    res = (newValue + 1).ToString().PadLeft(gbolReturn, '0');
                }
            }

            return res;
        }

        #endregion

        /// <summary>
        /// Permette di sapere se l'utente (anche a seconda delle aliasificazioni dell'utente)
        /// ha i permessi per potere impostare la descrizione in lingua.
        /// </summary>
        /// <returns>Indica se l'utente ha i permessi per potere impostare la descrizione in lingua.</returns>
        public bool HavePermissionDescrizioneArticolo()
        {
            // Looks up the menu-permission row with id 237 for the application user whose name and
            // password match the session account. A null password is sent as DBNull.
            var userAccount = this._session.UserAccount;
            using (var c = this._session.ConnectionProvider.Wrap())
            {
                var cn = c.Connection;
                var dbc = cn.CreateCommand();
                dbc.CommandText = "SELECT FW52_FLGABIL " +
                                  "FROM VFW52_RVKMENU " +
                                  "WHERE FW52_IDVOCETS_FW50 = 237 AND " +
                                  "      FW52_ID_FW07 IN " +
                                     "(SELECT FW07_ID " +
                                      "FROM FW07_APPUSER " +
                                      "WHERE FW07_USERNAME = @User AND FW07_PWD = @Password)";

                var userParam = dbc.CreateParameter();
                userParam.ParameterName = "@User";
                userParam.Value = userAccount.UserName;
                dbc.Parameters.Add(userParam);

                var pwdParam = dbc.CreateParameter();
                pwdParam.ParameterName = "@Password";
                if (userAccount.Password == null)
                {
                    pwdParam.Value = DBNull.Value;
                }
                else
                {
                    pwdParam.Value = userAccount.Password;
                }

                dbc.Parameters.Add(pwdParam);
                // Only the first row counts: true when its FW52_FLGABIL is 0. With no rows at all,
                // the result is false.
                var reader = dbc.ExecuteReader();
                while (reader.Read())
                {
                    var result = reader.GetInt32(0);
                    return result == 0;
                }

                return false;
            }
        }

        public bool TestLicenzeConfComm()
        {
            // Asks a COM licence object about special licence "4087". Only the reply "VALIDA", in
            // any letter case, counts as licensed.
            var wCMLicenze = COMUtility.CreateLicenzeObject();
            var res = string.Equals(wCMLicenze.ControllaLicenzeSpeciali("4087"), "VALIDA", StringComparison.InvariantCultureIgnoreCase);
            return res;
        }

        public IArticoloContract DecodeAndCreateNewEntity(string codiceArticolo, string codiceOpzione)
        {
            // Returns the stored article when the read finds one. Otherwise it returns a new
            // entity from the biz with code and option set, and this method does not save it.
            var key = new ArticoloMG.ArticoloMGKey { CodiceArticoloMG = codiceArticolo, OpzioneMg5e = codiceOpzione };
            var articolo = this.ArticoloBiz.Read(key, true);
            if (articolo == null)
            {
                articolo = this.ArticoloBiz.CreateEntity();
                articolo.CodiceArticoloMG = codiceArticolo;
                articolo.OpzioneMg5e = codiceOpzione;
            }
            
            return articolo;
        }

        public IArticoloContract DecodeAndPublish(string codiceArticolo, string codiceOpzione)
        {
            // The external transaction setting is copied to the article biz before ReadAndPublish,
            // so the publish follows the caller's choice.
            var key = new ArticoloMG.ArticoloMGKey { CodiceArticoloMG = codiceArticolo, OpzioneMg5e = codiceOpzione };
            var externalTransaction = this as IWithTransactionManagement;
            if (externalTransaction.CheckExternalTransaction.HasValue)
            {
                this.ArticoloBiz.CheckExternalTransaction = externalTransaction.CheckExternalTransaction;
            }

            return this.ArticoloBiz.ReadAndPublish(key);
        }

        public void ConfiguraAbilitazioni(IEnumerable<IConfigVarianteContract> configs, TipoVariante tipo, string codiceArticolo, string uobj)
        {
            // Only sets the Enabled, mandatory, default, grouping and reserved flags on the passed
            // configs; the caller keeps ownership of them. An empty sequence throws
            // ArgumentNullException.
            if (configs == null || !configs.Any())
            {
                throw new ArgumentNullException("configs");
            }

            // With variant management off, every config is disabled whatever the variant type.
            if (!this._parMag.GestioneVariante)
            {
                HandleEnabling(configs, false);
                return;
            }

            var contesto = this._parMag.Contesti;
            // For the listed variant types, each config is disabled when the matching warehouse
            // context is off. When the context is on, the configs are returned unchanged. Any
            // other type falls to default, which reads the article's own setup.
            switch (tipo)
            {
                case TipoVariante.VarianteScorta:
                    {
                        if (contesto.Scorte != ScorteTipo.PerVariante && contesto.Scorte != ScorteTipo.PerConfigurazione)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteConfezione:
                    {
                        if (!contesto.Confezioni)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }
                
                case TipoVariante.VarianteUbicazioneFissa:
                    {
                        if (contesto.UbicFisse != UbicFisseTipo.PerVariante && contesto.UbicFisse != UbicFisseTipo.PerConfigurazione)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteLifo:
                    {
                        if (!contesto.Lifo)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteListino:
                    {
                        if (!contesto.Listini)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VariantePackingList:
                    {
                        if (!contesto.PackingList)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteDimBasCubic:
                    {
                        if (contesto.DiBa == DiBaTipo.Nessuna)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteUbicazioneMultipla:
                    {
                        if (!contesto.UbicMult)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteArticoloCliente:
                    {
                        if (!contesto.ArtClienti)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteArticoloFornitore:
                    {
                        if (!contesto.ArtFornitori)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteArticoloAlternativo:
                    {
                        if (!contesto.ArtAltern)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteArticoloSostituto:
                    {
                        if (!contesto.ArtSost)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteArticoloConcorrente:
                    {
                        if (!contesto.ArtConc)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }

                case TipoVariante.VarianteBarCode:
                    {
                        if (!contesto.BarCode)
                        {
                            HandleEnabling(configs, false);
                        }

                        return;
                    }
                    
                default:
                    {
                        // The article is read by code only. An unknown article enables every
                        // config, and an article whose FlgVarart is 0 disables them all.
                        var articolo = this.ArticoloBiz.Read(new ArticoloMG.ArticoloMGKey { CodiceArticoloMG = codiceArticolo });
                        if (articolo == null)
                        {
                            HandleEnabling(configs, true);
                            return;
                        }
                        
                        var flgVarart = Convert.ToInt16(articolo.FlgVarart);
                        if (flgVarart == 0)
                        {
                            HandleEnabling(configs, false);
                            return;
                        }

                        var provider = FrameworkServices.Session.ConnectionProvider;
                        using (var c = provider.Wrap())
                        {
                            var cn = c.Connection;
                            var dbc = cn.CreateCommand();
                            // SPFW_CONFIGVAR returns one row per variant for the company, the
                            // article and uobj. A null uobj is sent as DBNull. With no rows, every
                            // config is disabled.
                            dbc.CommandType = CommandType.StoredProcedure;
                            dbc.CommandText = "SPFW_CONFIGVAR";

                            var dittaParam = dbc.CreateParameter();
                            dittaParam.DbType = DbType.Decimal;
                            dittaParam.ParameterName = "@DITTA";
                            dittaParam.Value = this._codiceDitta;
                            dbc.Parameters.Add(dittaParam);

                            var codiceParam = dbc.CreateParameter();
                            codiceParam.DbType = DbType.String;
                            codiceParam.ParameterName = "@CODART";
                            codiceParam.Value = articolo.CodiceArticoloMG;
                            dbc.Parameters.Add(codiceParam);

                            var uobjParam = dbc.CreateParameter();
                            uobjParam.DbType = DbType.String;
                            uobjParam.ParameterName = "@UOBJ";
                            if (uobj == null)
                            {
                                uobjParam.Value = DBNull.Value;
                            }
                            else
                            {
                                uobjParam.Value = uobj;
                            }

                            dbc.Parameters.Add(uobjParam);
                            var reader = dbc.ExecuteReader();
                            if (!reader.HasRows)
                            {
                                HandleEnabling(configs, false);
                                return;
                            }

                            while (reader.Read())
                            {
                                var codVar = reader.GetString(0);
                                // Single throws if a returned variant code matches no config, or
                                // more than one, ignoring case. Every returned code must therefore
                                // appear exactly once in configs.
                                var config = configs.Single(x => x.CodiceVariante.Equals(codVar, StringComparison.InvariantCultureIgnoreCase));
                                var enabled = reader.GetDecimal(1) > 0;
                                config.Enabled = enabled;
                                var haveRagg = false;
                                if (!reader.IsDBNull(2))
                                {
                                    haveRagg = reader.GetDecimal(2) > 0;
                                }

                                config.HaveRaggruppamento = haveRagg;
                                if (!reader.IsDBNull(3))
                                {
                                    var codRagg = reader.GetString(3);
                                    config.CodiceRaggruppamento = codRagg;
                                }

                                // Column 8 decides the mandatory flag: 0 means optional, 1 means
                                // mandatory, and any other value defers to column 5. For example,
                                // column 8 = 2 with column 5 = 1 makes the config mandatory.
                                var haveObb = reader.GetDecimal(5) > 0;
                                var obb = Convert.ToInt16(reader.GetDecimal(8));
                                if (obb == 0)
                                {
                                    config.IsMandatory = false;
                                }
                                else
                                    if (obb == 1)
                                    {
                                        config.IsMandatory = true;
                                    }
                                    else
                                    {
                                        config.IsMandatory = haveObb;
                                    }
                                
                                // Column 9 below 2 gives the default flag, with its value in
                                // column 10. Any other value uses column 6 and takes the value
                                // from column 7. A value is read only when the flag is on and the
                                // column is not null.
                                var haveDefault = reader.GetDecimal(6) > 0;
                                var default_ = Convert.ToInt16(reader.GetDecimal(9));
                                if (default_ < 2)
                                {
                                    config.HaveDefaultValue = default_ > 0;
                                    if (config.HaveDefaultValue && !reader.IsDBNull(10))
                                    {
                                        var defaultVal = reader.GetString(10);
                                        config.DefaultValue = defaultVal;
                                    }
                                }
                                else
                                {
                                    config.HaveDefaultValue = haveDefault;
                                    if (config.HaveDefaultValue && !reader.IsDBNull(7))
                                    {
                                        var defaultVal = reader.GetString(7);
                                        config.DefaultValue = defaultVal;
                                    }
                                }

                                // Column 11 is read as a byte, and any non-zero value marks the
                                // config as reserved for configuration.
                                config.RiservataPerConfigurazione = reader.GetByte(11) > 0;
                            }
                        }

                        // Per-row values from the procedure stand when every config came back
                        // disabled, or for VarianteArticolo. In every other case they are
                        // overridden below.
                        var allDisabled = configs.All(x => !x.Enabled);
                        if (allDisabled || tipo == TipoVariante.VarianteArticolo || tipo == TipoVariante.VarianteDimBasCubic)
                        {
                            return;
                        }

                        // A missing or empty DatoFlagArtVar sets doClear. Otherwise doClear is
                        // true only when the flag whose Prog matches the type has IndGestab 0.
                        var doClear = false;
                        var flagGest = articolo.DatoFlagArtVar;
                        if (flagGest == null || !flagGest.Any())
                        {
                            doClear = true;
                        }
                        else
                        {
                            // Types without a mapping get Prog -1, so no flag matches and doClear
                            // stays false. SingleOrDefault throws if two flags share the same
                            // Prog.
                            var gestFilter = flagGest.Where(x => x.Prog == this.GetProgFromTipoVariante(tipo));
                            var flag = gestFilter.SingleOrDefault();
                            doClear = flag != null && flag.IndGestab == 0;
                        }

                        // When doClear is false, the reserved, grouping, default and mandatory
                        // values are cleared and every config is disabled. When it is true, the
                        // procedure values stay and every config is enabled.
                        if (!doClear)
                        {
                            this.ClearConfigs(configs);
                        }
                        
                        this.HandleEnabling(configs, doClear);

                        return;
                    }
            }
        }

        // Gestisce l'enabling delle configurazioni a partire da un valore fisso
        private void HandleEnabling(IEnumerable<IConfigVarianteContract> configs, bool value)
        {
            // Sets the same Enabled value on every config and overwrites any per-config result.
            // Configs are changed in place.
            if (configs == null)
            {
                throw new ArgumentNullException("configs");
            }

            foreach (var config in configs)
            {
                config.Enabled = value;
            }
        }

        /// <summary>
        /// Resets the reserved flag, grouping code, default value and mandatory flag on every
        /// config. Enabled, HaveRaggruppamento and HaveDefaultValue are left as they are.
        /// </summary>
        private void ClearConfigs(IEnumerable<IConfigVarianteContract> configs)
        {
            if (configs == null)
            {
                throw new ArgumentNullException("configs");
            }

            foreach (var config in configs)
            {
                config.RiservataPerConfigurazione = false;
                config.CodiceRaggruppamento = null;
                config.DefaultValue = null;
                config.IsMandatory = false; 
            }
        }

        /// <summary>
        /// Maps the variant type to the Prog number used by the article's DatoFlagArtVar entries.
        /// The listed types map to 0 through 12 in order.
        /// </summary>
        private decimal GetProgFromTipoVariante(TipoVariante tipo)
        {
            switch (tipo)
            {
                case TipoVariante.VarianteScorta:
                    {
                        return 0;
                    }

                case TipoVariante.VarianteConfezione:
                    {
                        return 1;
                    }

                case TipoVariante.VarianteUbicazioneFissa:
                    {
                        return 2;
                    }

                case TipoVariante.VarianteLifo:
                    {
                        return 3;
                    }

                case TipoVariante.VarianteListino:
                    {
                        return 4;
                    }

                case TipoVariante.VariantePackingList:
                    {
                        return 5;
                    }

                case TipoVariante.VarianteUbicazioneMultipla:
                    {
                        return 6;
                    }

                case TipoVariante.VarianteArticoloCliente:
                    {
                        return 7;
                    }

                case TipoVariante.VarianteArticoloFornitore:
                    {
                        return 8;
                    }

                case TipoVariante.VarianteArticoloAlternativo:
                    {
                        return 9;
                    }

                case TipoVariante.VarianteArticoloSostituto:
                    {
                        return 10;
                    }

                case TipoVariante.VarianteArticoloConcorrente:
                    {
                        return 11;
                    }

                case TipoVariante.VarianteBarCode:
                    {
                        return 12;
                    }

                // VarianteDimBasCubic and the types not listed map to -1, which no flag entry
                // matches in ConfiguraAbilitazioni.
                default:
                    {
                        return -1;
                    }
            }
        }

        /// <summary>
        /// Recupero il codice ipermedia della descrizione dell'articolo su magazzino per l'articolo e l'eventuale opzione indicati.
        /// </summary>
        /// <param name="codiceArticolo">Il codice dell'articolo da ricercare.</param>
        /// <param name="codiceOpzione">L'eventuale codice dell'opzione.</param>
        /// <returns>Il codice ipermedia della descrizione del magazzino, null altrimenti.</returns>
        public decimal? GetCodiceHypermedia(string codiceArticolo, string codiceOpzione = null)
        {
            // An unknown article gives null. Without an option, the article's own media id is
            // returned. With an option, the id comes from the description entry whose language is
            // blank.
            var foundArticle = this.ArticoloBiz.Read(new ArticoloMG.ArticoloMGKey { CodiceArticoloMG = codiceArticolo, OpzioneMg5e = codiceOpzione }, true);
            if (foundArticle == null)
            {
                return null;
            }
            
            if (string.IsNullOrEmpty(codiceOpzione))
            {
                return foundArticle.IdmediaCg99;
            }

            if (!foundArticle.DatoDescrizione.Any())
            {
                return null;
            }

            // SingleOrDefault throws if more than one description entry has a blank language. No
            // such entry gives null.
            var descr = foundArticle.DatoDescrizione.Where(x => string.IsNullOrWhiteSpace(x.LinguaMg52)).SingleOrDefault();
            if (descr == null)
            {
                return null;
            }

            return descr.IdmediaCg99;
        }

        public IList<IOpzioneContract> RecuperaRstOpzioni(string codiceArticolo, string codiceVariante, string variante)
        {
            // A fresh GUID names the COM configurator instance, so the finally block can release
            // exactly the object this call created.
            var id = Guid.NewGuid().ToString();
            CLSCM_CONFCOMM currConfcomm = null;
            try
            {
                currConfcomm = COMUtility.CreateConfCommObject(id);
                currConfcomm.CodiceDitta = Convert.ToInt32(this._codiceDitta);
                var rstOpzioni = currConfcomm.Recupera_Rst_Opzioni(codiceArticolo, codiceVariante, variante);
                // A null recordset, or one already at EOF, gives null rather than an empty list.
                if (rstOpzioni == null || rstOpzioni.EOF)
                {
                    return null;
                }

                var result = new List<IOpzioneContract>();
                while (!rstOpzioni.EOF)
                {
                    var opzione = new OpzioneMG();

                    var codOpzione = rstOpzioni.Fields[0];
                    var wrappedCodOpzione = WrapperUtils.WrapField(codOpzione);
                    var valCodOpzione = (string)wrappedCodOpzione.Value;
                    opzione.CurrentKey.MG5E_OPZIONE = valCodOpzione;

                    var descr = rstOpzioni.Fields[1];
                    var wrappedDescr = WrapperUtils.WrapField(descr);
                    var valDescr = (string)wrappedDescr.Value;
                    opzione.Descr = valDescr;

                    result.Add(opzione);
                    rstOpzioni.MoveNext();
                }
                return result;
            }
            finally
            {
                // The release runs even when reading the recordset throws, but only if creation
                // returned an object.
                if (currConfcomm != null)
                {
                    COMUtility.ReleaseConfCommObject(id);
                }
            }
        }

        /// <summary>
        /// Delegates the check to the COM configurator for the company. A null config throws first,
        /// and null article or variant codes are passed as empty strings.
        /// </summary>
        public bool ValidateVariantePart(string codiceArticolo, string codiceVariante, string codiceOpzione, IConfigVarianteContract config)
        {
            if (config == null)
            {
                throw new ArgumentNullException("config");
            }

            var id = Guid.NewGuid().ToString();
            CLSCM_CONFCOMM currConfcomm = null;
            try
            {
                currConfcomm = COMUtility.CreateConfCommObject(id);
                currConfcomm.CodiceDitta = Convert.ToInt32(this._codiceDitta);
                var isValid = currConfcomm.Opzione_IsValid(codiceArticolo ?? string.Empty, config.CodiceVariante, codiceOpzione, codiceVariante ?? string.Empty);
                if (isValid)
                {
                    return true;
                }

                return false;
            }
            finally
            {
                if (currConfcomm != null)
                {
                    COMUtility.ReleaseConfCommObject(id);
                }
            }
        }

        /// <summary>
        /// Adds an option to a variant configuration if it is not already there. Blank variant or
        /// option codes throw, and an unknown variant returns false.
        /// </summary>
        public bool CreateOpzione(string codiceVariante, string opzione, string descrizione)
        {
            if (string.IsNullOrEmpty(codiceVariante))
            {
                throw new ArgumentNullException("codiceVariante");
            }

            if (string.IsNullOrEmpty(opzione))
            {
                throw new ArgumentNullException("opzione");
            }

            var variante = this.ConfigVarianteBiz.Read(new ConfigVarianteMG.ConfigVarianteMGKey { Codicevar = codiceVariante });
            if (variante == null)
            {
                return false;
            }

            // Option codes are compared ignoring case. An existing option returns true without
            // publishing, and two options that differ only in case make SingleOrDefault throw.
            var currOpzione = variante.Opzioni.Where(x => string.Equals(x.MG5E_OPZIONE, opzione, StringComparison.InvariantCultureIgnoreCase)).SingleOrDefault();
            if (currOpzione != null)
            {
                return true;
            }

            // The new option is keyed by company, variant and option code, and is saved only when
            // the whole variant is published below.
            currOpzione = variante.Opzioni.AddNewEntity();
            currOpzione.CurrentKey.DittaCg18 = this._codiceDitta;
            currOpzione.CurrentKey.CodicevarMg5f = codiceVariante;
            currOpzione.CurrentKey.MG5E_OPZIONE = opzione;
            currOpzione.Descr = descrizione;
            var externalTransaction = this as IWithTransactionManagement;
            if (externalTransaction.CheckExternalTransaction.HasValue)
            {
                this.ConfigVarianteBiz.CheckExternalTransaction = externalTransaction.CheckExternalTransaction;
            }

            return this.ConfigVarianteBiz.Publish(variante);
        }

        /// <summary>
        /// Builds the option description of an article from the variant parts in its option code.
        /// Each part's option text is concatenated or spliced into the base description. Text past
        /// 72 characters goes to the additional description. The results land in params, which is
        /// optionally stored and then repeated for each stored language.
        /// </summary>
        public void CalcolaDescrizioneOpzione(DesArtParams @params)
        {
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }

            @params.Stato = 0;
            int startIndex;
            int size;

            string descrizioneOpzione = null;

            int tipoCF = -1;
            int codice = -1;

            // Stato 1 marks a missing article or option code. Nothing else is computed, and the
            // description fields of params stay as they were.
            if (string.IsNullOrWhiteSpace(@params.CodiceArticolo) || string.IsNullOrWhiteSpace(@params.CodiceOpzione))
            {
                @params.Stato = 1;
                return;
            }

            var currDitta = this._session.UserConfiguration.CompanyCode;
            // The order of calls matters: the part list and the downgrade flag are loaded first,
            // then CalculateParentDescriptions seeds the main and additional text that the loop
            // appends to.
            var rstConfig = this.GetRstConfiguratore(currDitta);
            this.CalculateDowngradeDescrOptItalian(currDitta);
            this.CalculateParentDescriptions(currDitta, @params);
            // The overflow flag and overflow text start off empty for each calculation, so the
            // first part that passes 72 characters turns the flag on.
            _flagUtilizzaDescrizioneAggiuntiva = false;
            _descrizioneDaInserireInAggiuntiva = string.Empty;
            foreach (var config in rstConfig)
            {
                // Iniz is 1-based. A null Iniz, which the first variant by code gets, means
                // position 1. A null Size gives a zero-length segment, which is skipped.
                startIndex = (config.Iniz != null) ? (int)config.Iniz : 1;
                size = (config.Size != null) ? (int)config.Size : 0;

                // Example: Iniz 4, Size 3 and option "ABCDEFG" give "DEF". A blank segment means
                // that variant is not part of this option, so nothing is added for it.
                var codiceVar = this.GetOpzioneFromIndexers(@params.CodiceOpzione, startIndex - 1, size);
                if (string.IsNullOrWhiteSpace(codiceVar))
                {
                    /// Escluso.
                    continue;
                }

                using (var c = this._session.ConnectionProvider.Wrap())
                {
                    var cn = c.Connection;
                    var dbc = cn.CreateCommand();
                    // {0} and {1} are placeholders that take the extra language column and its
                    // join when a language is requested. They become empty strings otherwise.
                    dbc.CommandText = "SELECT MG5E_DESCR, MG5H_DESCR {0} " +
                                      "FROM MG5E_OPZIONI WITH (NOLOCK) " +
                                      "     LEFT OUTER JOIN MG6B_GESVARART WITH (NOLOCK) ON MG6B_DITTA_CG18 = MG5E_DITTA_CG18 AND " +
                                                                                      "MG6B_CODART_MG66 = @CodiceArticoloMG AND " +
                                                                                      "MG6B_CODICEVAR_MG5F = MG5E_CODICEVAR_MG5F " +
                                      "     LEFT OUTER JOIN MG5H_COMPRAGVAR WITH (NOLOCK) ON MG5H_DITTA_CG18 = MG6B_DITTA_CG18 AND " +
                                                                                       "MG5H_CODICEVAR_MG5F = MG6B_CODICEVAR_MG5F AND " +
                                                                                       "MG5H_RAGGR_MG5G = MG6B_CODRAGGVAR_MG5G AND " +
                                                                                       "MG5H_OPZIONE_MG5E = MG5E_OPZIONE {1}" +
                                      "WHERE MG5E_DITTA_CG18 = @CodiceDitta AND " +
                                      "      MG5E_CODICEVAR_MG5F = @CodiceVariante AND " +
                                      "      MG5E_OPZIONE = @CodiceOpzione";

                    var artCodeParam = dbc.CreateParameter();
                    artCodeParam.ParameterName = "@CodiceArticoloMG";
                    artCodeParam.Value = @params.CodiceArticolo;
                    dbc.Parameters.Add(artCodeParam);

                    var dittaParam = dbc.CreateParameter();
                    dittaParam.ParameterName = "@CodiceDitta";
                    dittaParam.Value = currDitta;
                    dbc.Parameters.Add(dittaParam);

                    var varCodeParam = dbc.CreateParameter();
                    varCodeParam.ParameterName = "@CodiceVariante";
                    varCodeParam.Value = config.CodiceVar;
                    dbc.Parameters.Add(varCodeParam);

                    var opCodeParam = dbc.CreateParameter();
                    opCodeParam.ParameterName = "@CodiceOpzione";
                    opCodeParam.Value = codiceVar;
                    dbc.Parameters.Add(opCodeParam);

                    var languageJoin = string.Empty;
                    var join = string.Empty;
                    if (!string.IsNullOrWhiteSpace(@params.CodiceLingua))
                    {
                        languageJoin = ", MG5I_DESCR ";
                        join = "     LEFT OUTER JOIN MG5I_OPZLINGUA WITH (NOLOCK) ON MG5E_DITTA_CG18 = MG5I_DITTA_CG18 AND " +
                                                                                      "MG5E_CODICEVAR_MG5F = MG5I_CODICEVAR_MG5F AND " +
                                                                                      "MG5E_OPZIONE = MG5I_OPZIONE_MG5E AND " +
                                                                                      "MG5I_LINGUA_MG52 = @CodiceLingua ";

                        var linguaParam = dbc.CreateParameter();
                        linguaParam.ParameterName = "@CodiceLingua";
                        linguaParam.Value = @params.CodiceLingua;
                        dbc.Parameters.Add(linguaParam);
                    }

                    // Formatting happens after the language parameter is added, so the query's
                    // columns match what the reader expects: base text, grouping text, then
                    // translated text in column 2.
                    dbc.CommandText = string.Format(dbc.CommandText, languageJoin, join);
                    var reader = dbc.ExecuteReader();
                    if (!reader.HasRows)
                    {
                        /// Prosegui con la successiva configurazione.
                        continue;
                    }

                    while (reader.Read())
                    {
                        var descrizioneBase = reader.GetString(0);
                        var descFromConfig = reader.IsDBNull(1) ? null : reader.GetString(1);
                        // With a language, the text is chosen in this order: translated text,
                        // grouping text, then base text. Base text is used only while the
                        // downgrade flag is on. Without a language, grouping text is preferred
                        // over base text.
                        if (!string.IsNullOrWhiteSpace(@params.CodiceLingua))
                        {
                            var descOpzioneLang = reader.IsDBNull(2) ? null : reader.GetString(2);
                            if (!string.IsNullOrWhiteSpace(descOpzioneLang))
                            {
                                descrizioneOpzione = descOpzioneLang;
                            }
                            else
                                if (!string.IsNullOrWhiteSpace(descFromConfig))
                                {
                                    descrizioneOpzione = descFromConfig;
                                }
                                else
                                    if (_gbolDowngradeDescrOptToItalian)
                                    {
                                        descrizioneOpzione = descrizioneBase;
                                    }
                        }
                        else
                        {
                            descrizioneOpzione = !string.IsNullOrWhiteSpace(descFromConfig) ? descFromConfig : descrizioneBase;
                        }

                        // Modes 3 and 4 also look up a customer/supplier-specific text. Mode 3
                        // replaces the option text with it, and mode 4 appends it.
                        if (config.IndDescrArt == 3 || config.IndDescrArt == 4)
                        {
                            switch (config.IndPrCliFor)
                            {
                                case 0:
                                    {
                                        // Mode 0 uses the partner given in params. Modes 1 to 3
                                        // look up the article's preferred partner, restricted to
                                        // customers (type 0), suppliers (type 1) or either.
                                        tipoCF = @params.TipoCliFor;
                                        codice = @params.CodiceCliFor;
                                        break;
                                    }

                                case 1:                             /// Cli
                                case 2:                             /// For
                                case 3:                             /// CliFor
                                    {
                                        var addTipoCF = string.Empty;
                                        if (config.IndPrCliFor == 1)
                                        {
                                            addTipoCF = " AND MG73_TIPOCF_CG44 = 0";
                                        }
                                        else
                                            if (config.IndPrCliFor == 2)
                                            {
                                                addTipoCF = " AND MG73_TIPOCF_CG44 = 1";
                                            }

                                        dbc = cn.CreateCommand();
                                        dbc.CommandText = "SELECT MG73_TIPOCF_CG44, MG73_CLIFOR_CG44 " +
                                                          "FROM MG73_ARTCLIFOR WITH (NOLOCK) " +
                                                          "WHERE MG73_DITTA_CG18 = @CodiceDitta AND " +
                                                          "MG73_CODART_MG66 = @CodiceArticoloMG AND " +
                                                          "MG73_FLGFORPREF  = 1 " + addTipoCF;

                                        dittaParam = dbc.CreateParameter();
                                        dittaParam.ParameterName = "@CodiceDitta";
                                        dittaParam.Value = currDitta;
                                        dbc.Parameters.Add(dittaParam);

                                        artCodeParam = dbc.CreateParameter();
                                        artCodeParam.ParameterName = "@CodiceArticoloMG";
                                        artCodeParam.Value = @params.CodiceArticolo;
                                        dbc.Parameters.Add(artCodeParam);

                                        var rstFornitore = dbc.ExecuteReader();
                                        // Only the first preferred partner row is used. tipoCF and
                                        // codice are declared outside the loop, so a partner found
                                        // for an earlier part stays set for later parts.
                                        while (rstFornitore.Read())
                                        {
                                            tipoCF = (int)rstFornitore.GetDecimal(0);
                                            codice = (int)rstFornitore.GetDecimal(1);
                                            break;
                                        }

                                        break;
                                    }

                                default: { break; }
                            }

                            // -1 in either value means no partner is known, so the partner text
                            // lookup is skipped.
                            if (tipoCF != -1 && codice != -1)
                            {
                                var descArtClientiFornitori = "";
                                dbc = cn.CreateCommand();
                                dbc.CommandText = "SELECT MG5S_DESCR " +
                                                  "FROM MG5S_VARCLIFOR WITH (NOLOCK) " +
                                                  "WHERE MG5S_DITTA_CG18 = @CodiceDitta AND " +
                                                  "      MG5S_CODICEVAR_MG5F = @CodiceVariante AND " +
                                                  "      MG5S_OPZIONE_MG5E = @CodiceOpzione AND " +
                                                  "      MG5S_TIPOCF_CG44 = @TipoCF AND " +
                                                  "      MG5S_CLIFOR_CG44 = @CodCliFor";

                                dittaParam = dbc.CreateParameter();
                                dittaParam.ParameterName = "@CodiceDitta";
                                dittaParam.Value = currDitta;
                                dbc.Parameters.Add(dittaParam);

                                varCodeParam = dbc.CreateParameter();
                                varCodeParam.ParameterName = "@CodiceVariante";
                                varCodeParam.Value = config.CodiceVar;
                                dbc.Parameters.Add(varCodeParam);

                                opCodeParam = dbc.CreateParameter();
                                opCodeParam.ParameterName = "@CodiceOpzione";
                                opCodeParam.Value = codiceVar;
                                dbc.Parameters.Add(opCodeParam);

                                var tipoCfParam = dbc.CreateParameter();
                                tipoCfParam.ParameterName = "@TipoCF";
                                tipoCfParam.Value = tipoCF;
                                dbc.Parameters.Add(tipoCfParam);

                                var codeCFParam = dbc.CreateParameter();
                                codeCFParam.ParameterName = "@CodCliFor";
                                codeCFParam.Value = codice;
                                dbc.Parameters.Add(codeCFParam);

                                var rstClienteFornitore = dbc.ExecuteReader();
                                // If several rows match, the last one read wins. A NULL text
                                // counts as none.
                                while(rstClienteFornitore.Read())
                                {
                                    descArtClientiFornitori = rstClienteFornitore.IsDBNull(0) ? null : rstClienteFornitore.GetString(0);
                                }

                                if (!string.IsNullOrWhiteSpace(descArtClientiFornitori))
                                {
                                    switch (config.IndDescrArt)
                                    {
                                        case 3:
                                            {
                                                descrizioneOpzione = descArtClientiFornitori;
                                                break;
                                            }

                                        case 4:
                                            {
                                                // Example: option text "RED" and partner text
                                                // "CRIMSON" give "RED CRIMSON" in mode 4. Mode 3
                                                // gives "CRIMSON".
                                                descrizioneOpzione = !string.IsNullOrWhiteSpace(descrizioneOpzione) ? string.Format("{0} {1}", descrizioneOpzione, descArtClientiFornitori) : descArtClientiFornitori;
                                                break;
                                            }

                                        default: { break; }
                                    }
                                }
                            }
                        }

                        if (!string.IsNullOrWhiteSpace(descrizioneOpzione))
                        {
                            switch (config.IndDescrArt)
                            {
                                case 1:                             // Azione A (concatenazione)
                                case 3:                             // Azione C (solo cliente/fornitore)
                                case 4:                             // Azione D (opzione + cliente/fornitore)
                                    {
                                        // Example: main text of 70 characters plus "RED" would
                                        // reach 74, which is over 72, so "RED" starts the
                                        // overflow. Every later concatenated part also goes to
                                        // overflow, even a short one.
                                        if (string.IsNullOrWhiteSpace(_descrizioneDaElaborare))
                                        {
                                            _descrizioneDaElaborare = descrizioneOpzione;
                                        }
                                        else
                                        {
                                            var temporaryDescription = string.Format("{0} {1}", _descrizioneDaElaborare, descrizioneOpzione);
                                            if (!this._flagUtilizzaDescrizioneAggiuntiva && temporaryDescription.Length > 72)
                                            {
                                                this._flagUtilizzaDescrizioneAggiuntiva = true;
                                            }

                                            if (this._flagUtilizzaDescrizioneAggiuntiva)
                                            {
                                                if (string.IsNullOrWhiteSpace(_descrizioneDaInserireInAggiuntiva))
                                                {
                                                    _descrizioneDaInserireInAggiuntiva = descrizioneOpzione;
                                                }
                                                else
                                                {
                                                    _descrizioneDaInserireInAggiuntiva = string.Format("{0} {1}", _descrizioneDaInserireInAggiuntiva, descrizioneOpzione);
                                                }
                                            }
                                            else
                                            {
                                                _descrizioneDaElaborare = temporaryDescription;
                                            }
                                        }
                                        break;
                                    }

                                case 2:                             // Azione B (imparentamento)
                                    {
                                        // Mode 2 overwrites the 1-based positions PosInizDescr to
                                        // PosFinDescr of the main text. Example: "SHIRT",
                                        // positions 7 to 10 and option "BLUE" give "SHIRT BLUE". A
                                        // longer option is cut to the range and a shorter one is
                                        // padded with spaces.
                                        var posInizToDescrInp = config.PosInizDescr != null ? (int)config.PosInizDescr : 0;
                                        var posFineToDescrInp = config.PosFinDescr != null ? (int)config.PosFinDescr : 0;
                                        var lenFormula = posFineToDescrInp - posInizToDescrInp + 1;
                                        // A missing or zero end position, or an end before the
                                        // start, leaves the main text unchanged.
                                        if (lenFormula != 0 && posFineToDescrInp != 0 && lenFormula > 0)
                                        {
                                            descrizioneOpzione = string.Format("{0}{1}",
                                                descrizioneOpzione,
                                                string.Join(string.Empty, Enumerable.Repeat(" ", lenFormula)));
                                            
                                            descrizioneOpzione = descrizioneOpzione.Substring(0, Math.Min(lenFormula, descrizioneOpzione.Length));
                                            // Padding to 72 makes every position up to 72 exist
                                            // before the split. TrimEnd then removes the padding
                                            // again.
                                            this._descrizioneDaElaborare = this._descrizioneDaElaborare.PadRight(72);
                                            var descrizPrima = this._descrizioneDaElaborare.Substring(0, Math.Min(posInizToDescrInp - 1, this._descrizioneDaElaborare.Length));
                                            var descrizNuova = descrizioneOpzione;
                                            var descrizDopo = this._descrizioneDaElaborare.Substring(Math.Min(posFineToDescrInp, this._descrizioneDaElaborare.Length));
                                            this._descrizioneDaElaborare = string.Format("{0}{1}{2}", descrizPrima,
                                                                                                    descrizNuova,
                                                                                                    descrizDopo).TrimEnd();
                                         }
                                        break;
                                    }
                            }
                        }
                    }
                }
            }

            // Example for the additional text: overflow "RED XL" and an existing additional text
            // "Cotton" give "RED XL Cotton". Without overflow, the existing additional text is
            // used as it is.
            @params.DescrizioneArticoloOpzione = this._descrizioneDaElaborare.TrimEnd();
            if (!string.IsNullOrWhiteSpace(this._descrizioneDaInserireInAggiuntiva))
            {
                if (string.IsNullOrWhiteSpace(this._descrizioneAggiuntivaDaElaborare))
                {
                    @params.DescrizioneAggiuntivaArticoloOpzione = this._descrizioneDaInserireInAggiuntiva;
                }
                else
                {
                    @params.DescrizioneAggiuntivaArticoloOpzione = string.Format("{0} {1}", this._descrizioneDaInserireInAggiuntiva, this._descrizioneAggiuntivaDaElaborare);
                }
            }
            else
            {
                @params.DescrizioneAggiuntivaArticoloOpzione = this._descrizioneAggiuntivaDaElaborare;
            }

            if (@params.FlagMemorizzazioneSuDataBase)
            {
                // Devo memorizzare su database
                this.UpdateDescrizioneOpzione(@params);
            }

            // Translations are built only when the base text came from the stored description,
            // storage was requested, and a language is set.
            if (@params.Prelevamento == PrelevamentoDescrizioneArticoloBase.DaDescrizioneArticolo
                && @params.FlagMemorizzazioneSuDataBase
                && !string.IsNullOrWhiteSpace(@params.CodiceLingua))
            {
                this.CalcolaDescrizioneOpzioneInLingua(@params, currDitta, rstConfig);
            }
        }

        /// <summary>
        /// Seeds the main and additional text. DaDescrizioni copies them from params.
        /// DaDescrizioneArticolo reads the stored MG87 description for the article, the option code
        /// reduced to its indexed part, and the requested language.
        /// </summary>
        private void CalculateParentDescriptions(string codiceDitta, DesArtParams @params)
        {
            switch (@params.Prelevamento)
            {
                case PrelevamentoDescrizioneArticoloBase.DaDescrizioneArticolo:
                    {
                        using (var c = this._session.ConnectionProvider.Wrap())
                        {
                            var cn = c.Connection;
                            int posStart;                           // Posizione inizio dell'opzione nelle configurazioni
                            int posLength;                          // Lunghezza dell'opzione nelle configurazioni

                            // posStart and posLength locate the indexed variant's segment in the
                            // option code. They must be set before the reduced code is built.
                            this.SetIndexPosition(cn ,codiceDitta, out posStart, out posLength);                                    // Calcolo posizione e lunghezza

                            var dbc = cn.CreateCommand();
                            dbc.CommandText = "SELECT MG87_DESCART, MG87_DESCARTEST " +
                                              "FROM MG87_ARTDESC WITH (NOLOCK) " +
                                              "WHERE MG87_DITTA_CG18 = @CodiceDitta AND " +
                                              "      MG87_CODART_MG66 = @CodiceArticoloMG AND " +
                                              "      MG87_OPZIONE_MG5E = @CodiceOpzione AND " +
                                              "      MG87_LINGUA_MG52 = @CodiceLingua";

                            var dittaParam = dbc.CreateParameter();
                            dittaParam.ParameterName = "@CodiceDitta";
                            dittaParam.Value = codiceDitta;
                            dbc.Parameters.Add(dittaParam);

                            var artParam = dbc.CreateParameter();
                            artParam.ParameterName = "@CodiceArticoloMG";
                            artParam.Value = @params.CodiceArticolo;
                            dbc.Parameters.Add(artParam);

                            var linguaParam = dbc.CreateParameter();
                            linguaParam.ParameterName = "@CodiceLingua";
                            linguaParam.Value = @params.CodiceLingua;
                            dbc.Parameters.Add(linguaParam);

                            var newOpzCode = this.GetCodiceOpzioneFromIndexers(@params.CodiceOpzione, posLength, posStart);
                            var opzCodeParam = dbc.CreateParameter();
                            opzCodeParam.ParameterName = "@CodiceOpzione";
                            opzCodeParam.Value = newOpzCode;
                            dbc.Parameters.Add(opzCodeParam);

                            var reader = dbc.ExecuteReader();
                            // If several rows match, the last one read wins. With no row, the
                            // fields keep their previous contents.
                            while (reader.Read())
                            {
                                this._descrizioneDaElaborare = reader.GetString(0);
                                this._descrizioneAggiuntivaDaElaborare = reader.IsDBNull(1) ? null : reader.GetString(1);
                            }
                        }

                        break;
                    }

                case PrelevamentoDescrizioneArticoloBase.DaDescrizioni:
                    {
                        this._descrizioneDaElaborare = @params.DescrizioneArticoloBase;
                        this._descrizioneAggiuntivaDaElaborare = @params.DescrizioneAggiuntivaArticoloBase;
                        break;
                    }
            }
        }

        /// <summary>
        /// Repeats the part assembly for every language row stored in MG87 for the article and the
        /// reduced option code. It then inserts or, when SovrascriviSePresente is set, updates the
        /// description for that language.
        /// </summary>
        private void CalcolaDescrizioneOpzioneInLingua(DesArtParams @params, string codiceDitta, IList<RstConfiguratore> rstConfigs)
        {
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }

            if (rstConfigs == null)
            {
                throw new ArgumentNullException("rstConfigs");
            }

            using (var c = this._session.ConnectionProvider.Wrap())
            {
                var cn = c.Connection;
                int startIndex, size;
                string opzioneMg5e = null;
                string descrOpzLang = null;
                int posStartExcluded;
                int posLengthExcluded;

                // The same indexed-segment reduction as CalculateParentDescriptions is used, so
                // the rows read here are the ones the first pass used.
                this.SetIndexPosition(cn, codiceDitta, out posStartExcluded, out posLengthExcluded);
                var dbc = cn.CreateCommand();

                dbc.CommandText = "SELECT MG87_DESCART, MG87_DESCARTEST, MG87_LINGUA_MG52 " +
                                  "FROM MG87_ARTDESC WITH (NOLOCK) " +
                                  "WHERE MG87_DITTA_CG18 = @CodiceDitta AND " +
                                  "      MG87_CODART_MG66 = @CodiceArticoloMG AND " +
                                  "      MG87_OPZIONE_MG5E = @CodiceOpzione AND " +
                                  "      MG87_LINGUA_MG52 <> ''";

                var dittaParam = dbc.CreateParameter();
                dittaParam.ParameterName = "@CodiceDitta";
                dittaParam.Value = codiceDitta;
                dbc.Parameters.Add(dittaParam);

                var codeParam = dbc.CreateParameter();
                codeParam.ParameterName = "@CodiceArticoloMG";
                codeParam.Value = @params.CodiceArticolo;
                dbc.Parameters.Add(codeParam);
                
                var newCodiceOpz = this.GetCodiceOpzioneFromIndexers(@params.CodiceOpzione, posLengthExcluded, posStartExcluded);
                var optCodeParam = dbc.CreateParameter();
                optCodeParam.ParameterName = "@CodiceOpzione";
                optCodeParam.Value = newCodiceOpz;
                dbc.Parameters.Add(optCodeParam);

                var reader = dbc.ExecuteReader();
                // Each language row resets the main, additional and overflow state from scratch,
                // so one language's text never leaks into the next.
                while (reader.Read())
                {
                    _descrizioneDaElaborare = reader.GetString(0);
                    _descrizioneAggiuntivaDaElaborare = reader.IsDBNull(1) ? null : reader.GetString(1);
                    _linguaDaElaborare = reader.GetString(2);

                    _flagUtilizzaDescrizioneAggiuntiva = false;
                    _descrizioneDaInserireInAggiuntiva = string.Empty;
                    foreach (var config in rstConfigs)
                    {
                        startIndex = config.Iniz != null ? (int)config.Iniz : 1;
                        size = config.Size != null ? (int)config.Size : 0;
                        // Segments come from the full option code, as in the first pass.
                        opzioneMg5e = this.GetOpzioneFromIndexers(@params.CodiceOpzione, startIndex - 1, size);
                        if (!string.IsNullOrWhiteSpace(opzioneMg5e))
                        {
                            var langJoin = string.Empty;
                            var join = string.Empty;
                            dbc = cn.CreateCommand();
                            dbc.CommandText = "SELECT MG5E_DESCR {0}" +
                                              "FROM MG5E_OPZIONI WITH (NOLOCK) {1} " +
                                              "WHERE MG5E_DITTA_CG18 = @CodiceDitta AND " +
                                                  "MG5E_CODICEVAR_MG5F = @CodiceVariante AND " +
                                                  "MG5E_OPZIONE = @CodiceOpzione";

                            if (!string.IsNullOrWhiteSpace(this._linguaDaElaborare))
                            {
                                langJoin = ", MG5I_DESCR ";
                                join = "   LEFT OUTER JOIN MG5I_OPZLINGUA WITH (NOLOCK) ON " +
                                        "MG5I_DITTA_CG18 = MG5E_DITTA_CG18 AND " +
                                        "MG5I_CODICEVAR_MG5F = MG5E_CODICEVAR_MG5F AND " +
                                        "MG5I_OPZIONE_MG5E = MG5E_OPZIONE AND " +
                                        "MG5I_LINGUA_MG52 = @CodiceLingua";

                                var langParam = dbc.CreateParameter();
                                langParam.ParameterName = "@CodiceLingua";
                                langParam.Value = _linguaDaElaborare;
                                dbc.Parameters.Add(langParam);
                            }

                            dbc.CommandText = string.Format(dbc.CommandText, langJoin, join);
                            var dittaParamOpz = dbc.CreateParameter();
                            dittaParamOpz.ParameterName = "@CodiceDitta";
                            dittaParamOpz.Value = codiceDitta;
                            dbc.Parameters.Add(dittaParamOpz);

                            var variazCodeParam = dbc.CreateParameter();
                            variazCodeParam.ParameterName = "@CodiceVariante";
                            variazCodeParam.Value = config.CodiceVar;
                            dbc.Parameters.Add(variazCodeParam);

                            optCodeParam = dbc.CreateParameter();
                            optCodeParam.ParameterName = "@CodiceOpzione";
                            optCodeParam.Value = opzioneMg5e;
                            dbc.Parameters.Add(optCodeParam);

                            var rstOpzioni = dbc.ExecuteReader();
                            while (rstOpzioni.Read())
                            {
                                var descOpz = rstOpzioni.GetString(0);
                                var descOpzLang = rstOpzioni.IsDBNull(1) ? null : rstOpzioni.GetString(1);

                                // The translated text is used when present, and the base text
                                // otherwise. The downgrade flag is not consulted in this pass.
                                descrOpzLang = !string.IsNullOrWhiteSpace(this._linguaDaElaborare) && !string.IsNullOrWhiteSpace(descOpzLang) ? descOpzLang : descOpz;
                                if (!string.IsNullOrWhiteSpace(descrOpzLang))
                                {
                                    // Only modes 1 and 2 apply here, so parts in modes 3 and 4 add
                                    // nothing to translated descriptions.
                                    switch(config.IndDescrArt)
                                    {
                                        case 1:                             // Azione A (concatenazione)
                                            {
                                                if (string.IsNullOrWhiteSpace(_descrizioneDaElaborare))
                                                {
                                                    this._descrizioneDaElaborare = descrOpzLang;
                                                }
                                                else
                                                {
                                                    var tempDescription = string.Format("{0} {1}", _descrizioneDaElaborare, descrOpzLang);
                                                    if (!_flagUtilizzaDescrizioneAggiuntiva && tempDescription.Length > 72)
                                                    {
                                                        _flagUtilizzaDescrizioneAggiuntiva = true;
                                                    }

                                                    if (_flagUtilizzaDescrizioneAggiuntiva)
                                                    {
                                                        if (string.IsNullOrWhiteSpace(_descrizioneDaInserireInAggiuntiva))
                                                        {
                                                            _descrizioneDaInserireInAggiuntiva = descrOpzLang;
                                                        }
                                                        else
                                                        {
                                                            _descrizioneDaInserireInAggiuntiva = string.Format("{0} {1}", this._descrizioneDaInserireInAggiuntiva, descrOpzLang);
                                                        }
                                                    }
                                                    else
                                                    {
                                                        _descrizioneDaElaborare = string.Format("{0} {1}", this._descrizioneDaElaborare, descrOpzLang);
                                                    }
                                                }

                                                break;
                                            }

                                        case 2:                             // Azione B (imparentamento)
                                            {
                                                var posInizToDescrInp = config.PosInizDescr != null ? (int)config.PosInizDescr : 0;
                                                var posFineToDescrInp = config.PosFinDescr != null ? (int)config.PosFinDescr : 0;
                                                var lenFormula = posFineToDescrInp - posInizToDescrInp + 1;
                                                if (lenFormula != 0 && posFineToDescrInp != 0 && lenFormula > 0)
                                                {
                                                    descrOpzLang = string.Format("{0}{1}",
                                                        descrOpzLang, string.Join(string.Empty, Enumerable.Repeat(" ", lenFormula)));
                                                    
                                                    descrOpzLang = descrOpzLang.Substring(0, Math.Min(lenFormula, descrOpzLang.Length));
                                                    this._descrizioneDaElaborare = this._descrizioneDaElaborare.PadRight(72);
                                                    var descrizPrima = this._descrizioneDaElaborare.Substring(0, Math.Min(posInizToDescrInp - 1, this._descrizioneDaElaborare.Length));
                                                    var descrizNuova = descrOpzLang;
                                                    // Here the tail starts at PosFinDescr (0-based),
                                                    // the first character after the replaced range.
                                                    // Example: positions 5 to 8 keep the original from
                                                    // index 8 onward.
                                                    var descrizDopo = this._descrizioneDaElaborare.Substring(Math.Min(posFineToDescrInp, this._descrizioneDaElaborare.Length));
                                                    this._descrizioneDaElaborare = string.Format("{0}{1}{2}", descrizPrima, descrizNuova, descrizDopo).TrimEnd();
                                                }

                                                break;
                                            }
                                        default: { break; }
                                    }
                                }
                            }
                        }
                    }

                    // Overflow goes in front of the stored additional text, the same merge order
                    // as in CalcolaDescrizioneOpzione.
                    if (!string.IsNullOrWhiteSpace(_descrizioneDaInserireInAggiuntiva))
                    {
                        if (string.IsNullOrWhiteSpace(_descrizioneAggiuntivaDaElaborare))
                        {
                            _descrizioneAggiuntivaDaElaborare = _descrizioneDaInserireInAggiuntiva;
                        }
                        else
                        {
                            _descrizioneAggiuntivaDaElaborare = string.Format("{0} {1}", _descrizioneDaInserireInAggiuntiva, _descrizioneAggiuntivaDaElaborare);
                        }
                    }

                    // The existence check for this language uses the full option code from params,
                    // not the reduced code used to read the language rows.
                    dbc = cn.CreateCommand();
                    dbc.CommandText = "SELECT  * FROM MG87_ARTDESC WITH (NOLOCK) " +
                              "WHERE MG87_DITTA_CG18 = @CodiceDitta AND " +
                              "      MG87_CODART_MG66 = @CodiceArticoloMG AND " +
                              "      MG87_OPZIONE_MG5E = @CodiceOpzione AND " +
                              "      MG87_LINGUA_MG52 = @CodiceLingua";

                    var dittaParamArt = dbc.CreateParameter();
                    dittaParamArt.ParameterName = "@CodiceDitta";
                    dittaParamArt.Value = codiceDitta;
                    dbc.Parameters.Add(dittaParamArt);

                    var codeParamArt = dbc.CreateParameter();
                    codeParamArt.ParameterName = "@CodiceArticoloMG";
                    codeParamArt.Value = @params.CodiceArticolo;
                    dbc.Parameters.Add(codeParamArt);

                    optCodeParam = dbc.CreateParameter();
                    optCodeParam.ParameterName = "@CodiceOpzione";
                    optCodeParam.Value = @params.CodiceOpzione;
                    dbc.Parameters.Add(optCodeParam);

                    var linguaCodeParam = dbc.CreateParameter();
                    linguaCodeParam.ParameterName = "@CodiceLingua";
                    linguaCodeParam.Value = _linguaDaElaborare;
                    dbc.Parameters.Add(linguaCodeParam);

                    var rstArt = dbc.ExecuteReader();
                    // No row leads to an insert. An existing row is updated only when overwriting
                    // is allowed and is otherwise left alone.
                    if (!rstArt.HasRows)
                    {
                        this.InsertDescrizioneOpzione(@params);
                    }
                    else
                        if (@params.SovrascriviSePresente)
                        {
                            this.UpdateDescrizioneOpzione(@params);
                        }
                }
            }
        }

        /// <summary>
        /// Finds where the indexed variant sits in the option code. It walks variants in code order
        /// and adds up sizes until it reaches the row flagged 1. Example: sizes 3 and 2, then a
        /// flagged size 4, give posStart 6 and posLength 4.
        /// </summary>
        private void SetIndexPosition(DbConnection conn, string codiceDitta, out int posStart, out int posLength)
        {
            if (conn == null)
            {
                throw new ArgumentNullException("conn");
            }

            posStart = 1;
            posLength = 0;
            using (var dbc = conn.CreateCommand())
            {
                dbc.CommandText = "SELECT MG5F_INDPROGCONFIG, MG5F_SIZE " +
                                  "FROM MG5F_DIMECONF WITH (NOLOCK) " +
                                  "WHERE MG5F_DITTA_CG18 = @CodiceDitta " +
                                  "ORDER BY MG5F_CODICEVAR";

                var dittaParam = dbc.CreateParameter();
                dittaParam.ParameterName = "@CodiceDitta";
                dittaParam.Value = codiceDitta;
                dbc.Parameters.Add(dittaParam);

                var rstOpzioni = dbc.ExecuteReader();
                while (rstOpzioni.Read())
                {
                    var size = rstOpzioni.IsDBNull(0) ? 0 : (int)rstOpzioni.GetDecimal(1);
                    // With no flagged row, posLength stays 0, and GetCodiceOpzioneFromIndexers
                    // then returns an empty code.
                    if (rstOpzioni.GetByte(0) == 1)
                    {
                        posLength = size;
                        break;
                    }

                    posStart += size;
                }
            }
        }

        /// <summary>
        /// Returns a 20-character code that keeps only the indexed segment at its position, with
        /// spaces elsewhere. A blank segment, or a code made of nothing but that segment, gives an
        /// empty string.
        /// </summary>
        private string GetCodiceOpzioneFromIndexers(string codiceOpzione, int posLength, int posStart)
        {
            if (posLength <= 0)
            {
                return string.Empty;
            }

            // Substring throws ArgumentOutOfRangeException if the code is shorter than posStart +
            // posLength - 1.
            var tempOpMG5E = codiceOpzione.Substring(posStart - 1, posLength);
            if (string.IsNullOrWhiteSpace(tempOpMG5E))
            {
                return string.Empty;
            }

            // Example: posStart 3, posLength 2 and "XXRRYY" give "  RR" padded to 20 spaces.
            // posStart - 1 + posLength must not exceed 20, or the repeat count becomes negative
            // and throws.
            tempOpMG5E = string.Join(string.Empty, Enumerable.Repeat(" ", posStart -1 )) + tempOpMG5E;
            tempOpMG5E += string.Join(string.Empty, Enumerable.Repeat(" ", 20 - tempOpMG5E.Length));
            // Leading and trailing spaces are ignored here. When the code holds only the indexed
            // segment, the empty result means the stored description belongs to the option as a
            // whole.
            if (string.Equals(codiceOpzione.Trim(), tempOpMG5E.Trim()))
            {
                return string.Empty;
            }

            return tempOpMG5E;
        }

        /// <summary>
        /// Loads the description parts of the company: variants with IndDescrArt other than 0,
        /// ordered by description sequence and then by code.
        /// </summary>
        private IList<RstConfiguratore> GetRstConfiguratore(string codiceDitta)
        {
            IList<RstConfiguratore> result = new List<RstConfiguratore>();
            using (var c = this._session.ConnectionProvider.Wrap())
            {
                var cn = c.Connection;
                var dbc = cn.CreateCommand();
                // Iniz is the sum of sizes of every variant with a lower code, plus 1, whether or
                // not that variant takes part in descriptions. Example: V1 size 2, V2 size 3 and
                // V3 give V3 the start 6. The first code gets NULL.
                dbc.CommandText = "SELECT MG5F_CODICEVAR, " +
                                  "(SELECT SUM(MG5F_SIZE) + 1" +
                                  "FROM MG5F_DIMECONF AS POSINIZ WITH (NOLOCK) " +
                                  "WHERE POSINIZ.MG5F_DITTA_CG18 = @CodiceDitta AND " +
                                  "      POSINIZ.MG5F_CODICEVAR < MG5F_DIMECONF.MG5F_CODICEVAR) AS MG5F_INIZ, " +
                                  "MG5F_SIZE, MG5F_INDDESCRART, MG5F_POSINIZDESCR, MG5F_POSFINDESCR, MG5F_INDPRCLIFOR " +
                                  "FROM MG5F_DIMECONF WITH (NOLOCK) " +
                                  "WHERE MG5F_DITTA_CG18 = @CodiceDitta AND MG5F_INDDESCRART <> 0 " +
                                  "ORDER BY MG5F_SEQDESCR, MG5F_CODICEVAR";

                var dittaParam = dbc.CreateParameter();
                dittaParam.ParameterName = "@CodiceDitta";
                dittaParam.Value = codiceDitta;
                dbc.Parameters.Add(dittaParam);

                var reader = dbc.ExecuteReader();
                while (reader.Read())
                {
                    var configurator = new RstConfiguratore();
                    configurator.CodiceVar = reader.GetString(0);
                    if (!reader.IsDBNull(1))
                    {
                        configurator.Iniz = (int)reader.GetDecimal(1);
                    }

                    if (!reader.IsDBNull(2))
                    {
                        configurator.Size = (int)reader.GetDecimal(2);
                    }
                    
                    // IndDescrArt and IndPrCliFor are read without a null check, so those columns
                    // must hold values.
                    configurator.IndDescrArt = (int)reader.GetDecimal(3);
                    if (!reader.IsDBNull(4))
                    {
                        configurator.PosInizDescr = (int)reader.GetDecimal(4);
                    }

                    if (!reader.IsDBNull(5))
                    {
                        configurator.PosFinDescr = (int)reader.GetDecimal(5);
                    }

                    configurator.IndPrCliFor = reader.GetByte(6);

                    result.Add(configurator);
                }

                return result;
            }
        }

        /// <summary>
        /// The downgrade flag is off when FW95 holds the NO_DWN_DES_OPT_LIN setting for this company
        /// or with a NULL value.
        /// </summary>
        private void CalculateDowngradeDescrOptItalian(string codiceDitta)
        {
            using (var c = this._session.ConnectionProvider.Wrap())
            {
                var cn = c.Connection;
                var dbc = cn.CreateCommand();
                // Only whether any row exists matters; the selected constant is never read.
                dbc.CommandText = "SELECT TOP 1 1 AS FLAG FROM FW95_SETTINGS WHERE FW95_CODICE = 'NO_DWN_DES_OPT_LIN' AND (FW95_VALORE = CAST(@CodiceDitta AS VARCHAR(50))" +
                                  "                                               OR FW95_VALORE IS NULL)";

                var dittaParam = dbc.CreateParameter();
                dittaParam.ParameterName = "@CodiceDitta";
                dittaParam.Value = codiceDitta;
                dbc.Parameters.Add(dittaParam);

                var rstDwn = dbc.ExecuteReader();

                // The flag is recomputed on every call, so a settings change takes effect on the
                // next description calculation.
                _gbolDowngradeDescrOptToItalian = !rstDwn.HasRows;
            }
        }

        /// <summary>
        /// startIndex is 0-based. A segment that runs past the end is cut short, and a start at or
        /// past the end gives null. Example: "ABCDE", start 3, size 4 give "DE".
        /// </summary>
        private string GetOpzioneFromIndexers(string opzioneMg5e, int startIndex, int size)
        {
            if (string.IsNullOrWhiteSpace(opzioneMg5e))
            {
                return null;
            }

            string result = null;
            var mustIterateDownSingle = startIndex + size;
            if (mustIterateDownSingle <= opzioneMg5e.Length)
            {
                result = opzioneMg5e.Substring(startIndex, size);
            }
            else
            {
                if (startIndex < opzioneMg5e.Length)
                {
                    result = opzioneMg5e.Substring(startIndex);
                }
            }

            return result;
        }

        private void UpdateDescrizioneOpzione(DesArtParams @params)
        {
        }

        private void InsertDescrizioneOpzione(DesArtParams @params)
        {
        }

        /// <summary>
        /// One row of the description part list. Sorting by CompareTo orders rows by variant code.
        /// </summary>
        private class RstConfiguratore : IComparable
        {
            public string CodiceVar
            {
                get;
                set;
            }

            /// <summary>
            /// 1-based start of this variant's segment in the option code. Null for the first
            /// variant by code.
            /// </summary>
            public int? Iniz
            {
                get;
                set;
            }

            public int? Size
            {
                get;
                set;
            }

            /// <summary>
            /// Description mode: 1 concatenates, 2 splices into a position range, 3 uses the
            /// partner text only, 4 adds the partner text to the option text.
            /// </summary>
            public int IndDescrArt
            {
                get;
                set;
            }

            /// <summary>
            /// PosInizDescr and PosFinDescr are 1-based positions in the 72-character main
            /// description, used by mode 2.
            /// </summary>
            public int? PosInizDescr
            {
                get;
                set;
            }

            public int? PosFinDescr
            {
                get;
                set;
            }

            /// <summary>
            /// Which partner supplies the specific text: 0 the one in params, 1 preferred customer,
            /// 2 preferred supplier, 3 either.
            /// </summary>
            public int IndPrCliFor
            {
                get;
                set;
            }

            /// <summary>
            /// Returns -1 when the argument is null or this row has no code. Otherwise codes are
            /// compared with the culture-sensitive string.CompareTo.
            /// </summary>
            public int CompareTo(object obj)
            {
                var configurator = obj as RstConfiguratore;
                if (obj == null || this.CodiceVar == null)
                {
                    return -1;
                }

                return this.CodiceVar.CompareTo(configurator.CodiceVar);
            }
        }

        #endregion
    }
}
