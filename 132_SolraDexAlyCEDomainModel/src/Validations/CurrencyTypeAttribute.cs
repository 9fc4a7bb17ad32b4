namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Configuration;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.DomainModel.Divisa;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Globalization;

    /// <summary>
    /// Attributo di validazione che verifica la congruità del numero di decimali da utilizzare su un importo.
    /// Può operare in tre differenti modalità:
    /// CurrencyType.CompanyCurrency agirà sull'importo verificandolo con il numero di decimali di base.
    /// CurrencyType.EntityCurrency agirà sull'importo tenendo presente la valuta presente nell'entità
    /// della quale viene validata la proprietà a fianco della quale è presente l'attributo.
    /// CurrencyType.EntityExternalCurrency agirà sull'importo tenendo presente la valuta presente in un'entità
    /// esterna alla quale arriva l'entità dell'entità della quale viene validata la proprietà a fianco della quale è presente l'attributo.
    /// </summary>
    public abstract class CurrencyTypeAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// La valuta ad alla quale fa riferimento l'attributo.
        /// </summary>
        protected CurrencyTypeEnum currencyType;

        /// <summary>
        /// Rappresenta il percorso di navigazione dall'entità di riferimento che è assolutamente la root dell'entità della proprietà corrente.
        /// </summary>
        public const string PathStartsWithRootEntity = "RE";

        /// <summary>
        /// Rappresenta il percorso di navigazione dall'entità di riferimento che è l'entità della proprietà corrente.
        /// </summary>
        public const string PathStartsWithCurrentEntity = "CE";

        /// <summary>
        /// Valida l'importo tramite il plugin che implementa <see cref="ICheckerCurrencyValues"/>.
        /// </summary>
        /// <param name="checkerCurrencyValues">Il plugin di controllo degli importi.</param>
        /// <param name="value">L'importo da validare.</param>
        /// <returns>True se l'importo è valido, false altrimenti.</returns>
        protected abstract bool ValidateWithCheckerCurrencyValuesPlugIn(ICheckerCurrencyValues checkerCurrencyValues, decimal value);

        /// <summary>
        /// Restituisce il numero massimo di decimali ammesso dalla configurazione della valuta indicata.
        /// </summary>
        /// <param name="infoDivisa">La configurazione della valuta.</param>
        /// <returns>Il numero massimo di decimali ammesso.</returns>
        protected abstract byte GetMaxDecimalLength(IInfoDivisa infoDivisa);

        /// <summary>
        /// Starts as the generic invalid-currency code and is overwritten only on a failure path,
        /// so a code set by one failed validation stays on this attribute instance for later
        /// results.
        /// </summary>
        private MessageCodes _validationCode = MessageCodes.InvalidCurrencyType;

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CurrencyTypeAttribute" />.
        /// </summary>
        /// <param name="currencyType">La valuta da validare.</param>
        protected CurrencyTypeAttribute(CurrencyTypeEnum currencyType)
        {
            this.currencyType = currencyType;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CurrencyTypeAttribute" />.
        /// </summary>
        /// <param name="errorMessage">Il messaggio di errore da associare ad una validazione non riuscita.</param>
        /// <param name="currencyType">La valuta da validare.</param>
        protected CurrencyTypeAttribute(string errorMessage, CurrencyTypeEnum currencyType)
            : base(errorMessage)
        {
            this.currencyType = currencyType;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CurrencyTypeAttribute" />.
        /// </summary>
        /// <param name="errorMessageAccessor">Un metodo per l'accesso alla risorsa per il messaggio di errore da visualizzare,
        /// quando la validazione risulta falsa.</param>
        /// <param name="currencyType">La valuta da validare.</param>
        protected CurrencyTypeAttribute(Func<string> errorMessageAccessor, CurrencyTypeEnum currencyType)
            : base(errorMessageAccessor)
        {
            this.currencyType = currencyType;
        }

		/// <summary>
		/// Restituisce il codice di validazione associato all'attributo.
		/// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                return _validationCode;
            }
        }

        /// <summary>
        /// Verifica necessità validazioni in funzione del tipo di <see cref="T:SolraDex.AlyCE.DomainModel.Validations.CurrencyTypeAttribute" />
        /// </summary>
        /// <param name="value">Valore da validare.</param>
        /// <param name="validationContext">Contesto di validazione cui fa riferimento l'attributo di validazione.</param>
        /// <returns>True se la validazione va a buon fine, false altrimenti.</returns>
        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            // Se la valuta da validare è quella di base oppure
            // se la valuta da validare è quella dell'entità o di un'entità esterna
            // viene eseguita la validazione corrispondente.
            if (this.currencyType == CurrencyTypeEnum.CompanyBase)
            {
                // The base-currency mode reads the company configuration and ignores the
                // validation context.
                return this.ExecuteCompanyValidation(value);
            }
            else if (this.currencyType == CurrencyTypeEnum.EntityCurrency || this.currencyType == CurrencyTypeEnum.EntityExternalCurrency)
            {
                // Both entity modes go the same way: the currency is resolved from the
                // EntityCurrencyPath in the property descriptor, not from the enum value.
                return this.ExecuteEntityValidation(value, validationContext);
            }

            // Restituisct il risultato della validazzione standard.
            return true;
        }

        // Esegue la validazione attivata per il tipo di validazione legato alla valuta di conia dell'utenza.
        private bool ExecuteCompanyValidation(object value)
        {
            // Verifica la presenza di un plugin che implementi l'interfaccia 'ICheckerCurrencyValues'.
            var checker = PluginsSettings.FindPlugInsWithInterface<ICheckerCurrencyValues>();

            // When a plug-in is registered it fully replaces the configuration-based decimal
            // check.
            if (checker != null)
            {
                // Esiste un plugin che restituisce una configurazione locale.
                return this.ValidateWithCheckerCurrencyValuesPlugIn(checker, (decimal)value);
            }
            else
            {
                // Recupera la configurazione dell'utenza corrente.
                var appConfig = ((IClientSession)ServerSession.Current).ApplicationConfiguration.GetConfiguration("InfoDivisaAppConfigInfo");
                IInfoDivisa configuration = null;
                if (appConfig != null)
                {
                    configuration = appConfig as IInfoDivisa;
                }

                if (configuration != null)
                {
                    // Controlla il valore restituito.
                    return this.ExecuteInfoDivisaValidation(value, configuration);
                }
                else
                {
                    // Non ho modo di sapere le valute in quanto non riesco definire
                    // la configurazione corrente in quanto non presente.
                    this._validationCode = MessageCodes.UnhandledException;
                    return false;
                }
            }
        }

        // Esegue la validazione attivata per il tipo di validazione legato alla valuta di una entità
        // o di una entità esterna.
        private bool ExecuteEntityValidation(object value, ValidationContext validationContext)
        {
            // Every missing piece of context (no context, no entity, no root, no descriptor, no
            // path) makes the value valid, so the check only applies when fully resolvable.
            if (validationContext == null)
            {
                return true;
            }

            // Recupero la radice dell'entità corrente.
            var currentEntity = validationContext.ObjectInstance as IEntity;
            if (currentEntity == null)
            {
                return true;
            }
            var rootEntity = currentEntity.GetRootEntity();
            if (rootEntity == null)
            {
                return true;
            }

            IEntityDescriptor rootDescriptor = null;
            var rootBaseEntity = rootEntity as BaseEntity;
            if (rootBaseEntity != null)
            {
                // Personalizzazione getter del descrittore dell'entità
                rootDescriptor = rootBaseEntity.CurrentEntityDescriptor;
            }
            else
            {
                // Entities that do not derive from BaseEntity are looked up by their type's short
                // name.
                rootDescriptor = CallFindRootEntityDescriptor(rootEntity.GetType().Name);
            }

            if (rootDescriptor == null)
            {
                return true;
            }

            // Va a pescare la definizione della proprietà in esame per vedere se c'è
            // un'indicazione di valuta su un'entità, con il sistema di navigazione che mette
            // a disposizione manteniamo coerenza con il sistema di traduzioni di messaggi.
            var descPropertyInfo = rootDescriptor.FindPropertyDescriptor(validationContext.ObjectType.Name, validationContext.MemberName);
            if (descPropertyInfo == null)
            {
                return true;
            }

            // Prende la valuta dall'entità o dall'entità esterna indicate dall'attributo presente sulla proprietà.
            var sEntityCurrencyPath = descPropertyInfo.PropertyDomainInfo.EntityCurrencyPath;
            if (sEntityCurrencyPath == null)
            {
                return true;
            }

            var entityInfoDivisa = this.GetEntityInfoDivisaFromEntityCurrencyPath(sEntityCurrencyPath, currentEntity);
            if (entityInfoDivisa != null)
            {
                // Valuta l'attributo in base alla valuta prelevata.
                return this.ExecuteInfoDivisaValidation(value, entityInfoDivisa);
            }
            else
            {
                // Non ho modo di sapere le valute in quanto non riesco definire
                // la configurazione dalla  valuta dell'entità in quanto non presente.
                this._validationCode = MessageCodes.EntityInfoDivisaNotAvailable;
                return false;
            }
        }

        // Esegue la validazione della proprietà in base ai dati reperiti dalla configurazione 
        // della valuta indicata.
        private bool ExecuteInfoDivisaValidation(object value, IInfoDivisa infoDivisa)
        {
            // Compares significant decimals only: with a limit of 2, 12.50 passes (one significant
            // decimal) and 12.505 fails.
            var count = this.GetMaxDecimalLength(infoDivisa);
            // A value that is not a decimal throws InvalidCastException from this unboxing cast.
            var numDec = this.GetDecimalPlacesOfADecimalNumber((decimal)value);

            return numDec <= count;
        }

        // Estrae la configurazione della valuta associata all'entità indicata dal percorso di navigazione
        // rispetto all'entità corrente.
        private IInfoDivisa GetEntityInfoDivisaFromEntityCurrencyPath(string entityCurrencyPath, IEntity currentEntity)
        {
            // Only paths of the form RE.X, RE.X.Y, CE.X or CE.X.Y get past this check.
            if (!this.ParseEntityCurrencyPath(entityCurrencyPath))
            {
                return null;
            }

            var paths = this.SplitEntityCurrencyPath(entityCurrencyPath);

            // Di defualt il percorso parte dall'entità in argomento.
            IEntity cursor = currentEntity;

            // Se il percorso inizia con "RE" devo recuperare la radice dell'entità indicata.
            if (paths[0].ToUpper() == CurrencyTypeAttribute.PathStartsWithRootEntity.ToUpper())
            {
                // For "CE" the cursor stays on the current entity.
                cursor = currentEntity.GetRootEntity();
            }

            if (paths.Length == 2)
            {
                // Caso: RE.EntityInfoDivisa
                IInfoDivisa infoDivisa = null;
                try
                {
                    infoDivisa = cursor.GetPropertyValue(paths[1]) as IInfoDivisa;
                }
                catch
                {
                    // Errori sulla risoluzione del percorso non invalidano l'entità corrente.
                }

                return infoDivisa;
            }
            else if (paths.Length == 3)
            {
                // Caso: RE.EntityAbbreviato.EntityInfoDivisa
                IInfoDivisa infoDivisa = null;
                IEntity valutaEntity = null;
                try
                {
                    // The middle segment must resolve to an IEntity; any other value ends the
                    // lookup with null.
                    valutaEntity = cursor.GetPropertyValue(paths[1]) as IEntity;
                }
                catch
                {
                    // Errori sulla risoluzione del percorso non invalidano l'entità corrente.
                }

                if (valutaEntity == null)
                {
                    return null;
                }

                try
                {
                    infoDivisa = valutaEntity.GetPropertyValue(paths[2]) as IInfoDivisa;
                }
                catch
                {
                    // Errori sulla risoluzione del percorso non invalidano l'entità corrente.
                }

                return infoDivisa;
            }
            else
            {
                // Path non supportato.
                return null;
            }
        }

        // Restituisce il numero di decimali detenuti da un numero di tipo decimal.
        private byte GetDecimalPlacesOfADecimalNumber(decimal decimalNumberToInspect)
        {
            // Formatting uses the user's configured culture, so the separator matches the string
            // being split; 1234.50 in an Italian culture gives "1234,50", split into "1234" and
            // "50".
            var currentCulture = Session.Current.UserConfiguration.Culture;
            var numFormat = currentCulture.CultureInfo.NumberFormat;

            var arNumPieces = Convert.ToString(decimalNumberToInspect, currentCulture.CultureInfo).Split(numFormat.NumberDecimalSeparator.ToCharArray());
            if (arNumPieces.Length == 2)
            {
                // Elimina tutti gli 0 in coda ai decimali.
                arNumPieces[1] = arNumPieces[1].TrimEnd("0".ToCharArray());

                return (byte)arNumPieces[1].Length;
            }
            else
            {
                // No separator in the text means an integer, so zero decimals.
                return 0;
            }
        }

        // Effettua il controllo dei valori indicati dal percorso di navigazione di entità e proprietà da
        // adoperare per estrarre la configurazione della valuta corretta; il percorso può avere le seguenti caratteristiche:
        // RE.EntityInfoDivisa
        // RE.EntityAbbreviato.EntityInfoDivisa
        private bool ParseEntityCurrencyPath(string entityCurrencyPath)
        {
            if (string.IsNullOrEmpty(entityCurrencyPath))
            {
                return false;
            }

            var arrPath = this.SplitEntityCurrencyPath(entityCurrencyPath);
            // Rejects empty segments, so "RE..X" or a trailing dot is invalid.
            foreach (var sPath in arrPath)
            {
                if (string.IsNullOrEmpty(sPath))
                {
                    return false;
                }
            }

            // Il percorso può avere max due livelli.
            if (arrPath.Length < 2 || arrPath.Length > 3)
            {
                return false;
            }

            // Il primo elemento è sempre o RE o CE.
            if (arrPath[0].ToUpper() != CurrencyTypeAttribute.PathStartsWithCurrentEntity.ToUpper() &&
                arrPath[0].ToUpper() != CurrencyTypeAttribute.PathStartsWithRootEntity.ToUpper())
            {
                return false;
            }

            // Va bene il percorso.
            return true;
        }

        private string[] SplitEntityCurrencyPath(string entityCurrencyPath)
        {
            return entityCurrencyPath.Split('.');
        }
    }
}
