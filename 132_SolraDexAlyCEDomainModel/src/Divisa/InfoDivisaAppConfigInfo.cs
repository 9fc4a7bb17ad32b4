namespace SolraDex.AlyCE.DomainModel.Divisa
{
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Configuration;
    using System;

    /// <summary>
    /// Configurazione dell'applicazione riguardante l'utilizzo valuta.
    /// </summary>
    [Obsolete("da implementare!")]
    public class InfoDivisaAppConfigInfo : AppConfigInfo, IInfoDivisa
    {
        /// <summary>
        /// Costante riservata alla definizione della chiave di registrazione
        /// dell'applicazione da utilizzare per l'identificativo dell'<see cref="SolraDex.AlyCE.DomainModel.Divisa.InfoDivisaAppConfigInfo"/>
        /// nella configurazione dell'utenza.
        /// </summary>
        public const string ConfigInfoIdKey = "InfoDivisaAppConfigInfo";

        /// <summary>
        /// Ottiene un'identificativo dell'istanza di <see cref="AppConfigInfo"/>.
        /// </summary>
        public override string ConfigInfoId
        {
            get
            {
                return InfoDivisaAppConfigInfo.ConfigInfoIdKey;
            }
        }

        /// <summary>
        /// Inizializza l'istanza di <see cref="InfoDivisaAppConfigInfo"/>.
        /// </summary>
        public override void Init()
        {
            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("InfoDivisaAppConfigInfo initialization started");
            }

            // CompanyCode must convert to an int; a value that is not numeric throws
            // FormatException from Init.
            if (Convert.ToInt32(((IClientSession)ServerSession.Current).UserConfiguration.CompanyCode) > 0)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("TODO: recuperare le info per valorizzare correttamente IInfoDivisa");
                }
            }

            if (Logger.IsTraceEnabled())
            {
                Logger.Trace("InfoDivisaAppConfigInfo initialization terminated");
            }
        }

        #region IInfoDivisa Members

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per gli importi amministrativi.
        /// </summary>
        public byte DecimalLen_Administrative_Amount
        {
            // valorizzato con 2 per rendere funzionanti gli attributi e le relative validazioni
            get { return 2; }
            // Assigning any IInfoDivisa property on this type throws.
            set { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per gli importi commerciali.
        /// </summary>
        public byte DecimalLen_Commercial_Amount
        {
            // valorizzato con 2 per rendere funzionanti gli attributi e le relative validazioni
            get { return 2; }
            set { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per i prezzi.
        /// </summary>
        public byte DecimalLen_Price
        {
            // valorizzato con 2 per rendere funzionanti gli attributi e le relative validazioni
            get { return 2; }
            set { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Ottiene o imposta il carattere che specifica la divisione intera rispetto ai decimali.
        /// </summary>
        public string DecimalSeparator
        {
            // valorizzato con ',' per rendere funzionanti gli attributi e le relative validazioni
            get { return ","; }
            set { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Ottiene o imposta il codice della divisa utilizzata all'interno della compagnia.
        /// </summary>
        public string DivisaCode
        {
            // valorizzato con EUR per rendere funzionanti gli attributi e le relative validazioni
            get { return "EUR"; }
            set { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Ottiene o imposta la modalità di arrotondamento da utilizzare in ambito di IVA.
        /// </summary>
        public DivisaRoundingMode RoundModeVat
        {
            // VAT rounding is always Math, whatever the company.
            get { return DivisaRoundingMode.Math; }
            set { throw new NotImplementedException(); }
        }
        #endregion
    }
}
