/*
 * Keeps a registry of supported currencies, keyed by numeric code, and answers lookups against it.
 * The static constructor fills a synchronized Hashtable once, before the class is first used. Each
 * entry is an OxCurrencyInfo built from a CultureInfo, which supplies the currency symbol, plus
 * the code and three-letter name declared below. GetCurrencyInfo calls IsSupported before indexing
 * the table, and IsSupportedName scans the stored values to turn a name back into its code.
 */
using System.Collections;
using System.Globalization;
using System.Runtime.CompilerServices;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.Helpers
{
    public static class CurrencyInfoHelper
    {
        /// <summary>
        /// Numeric currency codes used both as registry keys and as the IsoCode stored in each
        /// OxCurrencyInfo.
        /// </summary>
        public const int ASP_CurrencyCode_EUR = 978;
        public const int ASP_CurrencyCode_CAD = 124;
        public const int ASP_CurrencyCode_USD = 840;
        public const int ASP_CurrencyCode_GBP = 826;
        public const int ASP_CurrencyCode_JPY = 392;
        public const int ASP_CurrencyCode_CHF = 756;
        public const int ASP_CurrencyCode_XPF = 953;
        public const int ASP_CurrencyCode_MXN = 484;
        public const int ASP_CurrencyCode_CLP = 152;
        public const int ASP_CurrencyCode_NZD = 554;
        public const int ASP_CurrencyCode_ARS = 32;
        public const int ASP_CurrencyCode_BOB = 68;
        public const int ASP_CurrencyCode_COP = 170;
        public const int ASP_CurrencyCode_CRC = 188;
        public const int ASP_CurrencyCode_PEN = 604;

        /// <summary>
        /// Three-letter names stored as OxCurrencyInfo.Name; IsSupportedName compares against them
        /// with ordinal, case-sensitive string equality.
        /// </summary>
        public const string ASP_CurrencyName_EUR = "EUR";
        public const string ASP_CurrencyName_CAD = "CAD";
        public const string ASP_CurrencyName_USD = "USD";
        public const string ASP_CurrencyName_GBP = "GBP";
        public const string ASP_CurrencyName_JPY = "JPY";
        public const string ASP_CurrencyName_CHF = "CHF";
        public const string ASP_CurrencyName_XPF = "XPF";
        public const string ASP_CurrencyName_MXN = "MXN";
        public const string ASP_CurrencyName_CLP = "CLP";
        public const string ASP_CurrencyName_NZD = "NZD";
        public const string ASP_CurrencyName_ARS = "ARS";
        public const string ASP_CurrencyName_BOB = "BOB";
        public const string ASP_CurrencyName_COP = "COP";
        public const string ASP_CurrencyName_CRC = "CRC";
        public const string ASP_CurrencyName_PEN = "PEN";

        /// <summary>
        /// Shared by every lookup; the int keys are boxed, and the values are OxCurrencyInfo
        /// structs boxed into the table.
        /// </summary>
        private static Hashtable _RegistrieCurrencyCode = null;

        /// <summary>
        /// Constructeur statique (non accessible) appele lors du premier appel a la classe
        /// afin d'initialiser la liste des devices
        /// </summary>
        static CurrencyInfoHelper()
        {
            // Runs once, before the first access to any member. If a CultureInfo construction in
            // initCurrencyCode throws, the error surfaces as a TypeInitializationException, and
            // the class cannot be used after that.
            _RegistrieCurrencyCode = initCurrencyCode();
        }

        /// <summary>
        /// Propriete statique donnant la liste des currency name 
        /// </summary>
        public static Hashtable RegistrieCurrencyCode
        {
            get
            {
                // Returns the live table itself, not a copy, so any caller that adds or removes
                // entries changes what every lookup sees.
                return _RegistrieCurrencyCode;
            }
        }

        private static Hashtable initCurrencyCode()
        {
            // Hashtable.Add throws on a key that is already present, so each code may be
            // registered only once here.
            Hashtable registrie = Hashtable.Synchronized(new Hashtable());

            // oxCheckLanguage is false for every entry, so the CultureInfoHelper check is skipped;
            // the culture is used only to read its currency symbol.
            registrie.Add(ASP_CurrencyCode_EUR, new OxCurrencyInfo(new CultureInfo("fr-fr"), ASP_CurrencyCode_EUR, ASP_CurrencyName_EUR, false));
            registrie.Add(ASP_CurrencyCode_GBP, new OxCurrencyInfo(new CultureInfo("en-GB"), ASP_CurrencyCode_GBP, ASP_CurrencyName_GBP, false));
            registrie.Add(ASP_CurrencyCode_USD, new OxCurrencyInfo(new CultureInfo("en-US"), ASP_CurrencyCode_USD, ASP_CurrencyName_USD, false));
            registrie.Add(ASP_CurrencyCode_CAD, new OxCurrencyInfo(new CultureInfo("en-CA"), ASP_CurrencyCode_CAD, ASP_CurrencyName_CAD, false));
            registrie.Add(ASP_CurrencyCode_JPY, new OxCurrencyInfo(new CultureInfo("ja-JP"), ASP_CurrencyCode_JPY, ASP_CurrencyName_JPY, false));
            registrie.Add(ASP_CurrencyCode_CHF, new OxCurrencyInfo(new CultureInfo("fr-ch"), ASP_CurrencyCode_CHF, ASP_CurrencyName_CHF, false));
            registrie.Add(ASP_CurrencyCode_XPF, new OxCurrencyInfo(new CultureInfo("fr-FR"), ASP_CurrencyCode_XPF, ASP_CurrencyName_XPF, false));
            registrie.Add(ASP_CurrencyCode_MXN, new OxCurrencyInfo(new CultureInfo("es-mx"), ASP_CurrencyCode_MXN, ASP_CurrencyName_MXN, false));
            registrie.Add(ASP_CurrencyCode_CLP, new OxCurrencyInfo(new CultureInfo("es-cl"), ASP_CurrencyCode_CLP, ASP_CurrencyName_CLP, false));
            registrie.Add(ASP_CurrencyCode_NZD, new OxCurrencyInfo(new CultureInfo("en-nz"), ASP_CurrencyCode_NZD, ASP_CurrencyName_NZD, false));
            registrie.Add(ASP_CurrencyCode_ARS, new OxCurrencyInfo(new CultureInfo("es-ar"), ASP_CurrencyCode_ARS, ASP_CurrencyName_ARS, false));
            registrie.Add(ASP_CurrencyCode_BOB, new OxCurrencyInfo(new CultureInfo("es-bo"), ASP_CurrencyCode_BOB, ASP_CurrencyName_BOB, false));
            registrie.Add(ASP_CurrencyCode_COP, new OxCurrencyInfo(new CultureInfo("es-co"), ASP_CurrencyCode_COP, ASP_CurrencyName_COP, false));
            registrie.Add(ASP_CurrencyCode_CRC, new OxCurrencyInfo(new CultureInfo("es-cr"), ASP_CurrencyCode_CRC, ASP_CurrencyName_CRC, false));
            registrie.Add(ASP_CurrencyCode_PEN, new OxCurrencyInfo(new CultureInfo("es-pe"), ASP_CurrencyCode_PEN, ASP_CurrencyName_PEN, false));

            return registrie;
        }

        /// <summary>
        /// Recuperation d'une instance de OxCurrencyInfo en fonction du code passe
        /// </summary>
        /// <param name="code">code currency</param>
        /// <returns>informations en rapport avec la currency</returns>
        /// <exception cref="OxCurrencyNotSupportedException">Currency non reconnue</exception>
        public static OxCurrencyInfo GetCurrencyInfo(int code)
        {
            // Guarding with IsSupported avoids the null that a Hashtable indexer returns for a
            // missing key, which the struct cast below could not unbox.
            if (IsSupported(code))
            {
                // Unboxing returns a copy of the stored struct, so the caller cannot alter the
                // registry entry through it.
                return (OxCurrencyInfo)_RegistrieCurrencyCode[code];
            }

            // An unregistered code such as 999 ends here, with the code appended to the exception
            // message.
            throw new OxCurrencyNotSupportedException("Invalid Valnetia Currency ID " + code);
        }

        /// <summary>
        /// Savoir si une Currency Information Valnetia est supporte
        /// </summary>
        /// <param name="code">code currency</param>
        /// <returns>etat de la Currency Information Valnetia</returns>
        public static bool IsSupported(int code)
        {
            // Boxed int keys compare by value, so a fresh 978 matches the key stored for EUR.
            return _RegistrieCurrencyCode.ContainsKey(code);
        }

        /// <summary>
        /// Savoir si une Currency Information Valnetia est supporte
        /// </summary>
        /// <param name="name">name currency</param>
        /// <returns>code de la currency, -1 si non supportee</returns>
        public static short IsSupportedName(string name)
        {
            // Linear scan over all values; the first exact match wins. For example "EUR" gives
            // 978, while "eur" or null find nothing.
            foreach (OxCurrencyInfo value in _RegistrieCurrencyCode.Values)
                if (value.Name == name)
                    return (short)value.IsoCode;

            // Returned both when no name matches and when name is null.
            return -1;
        }
    }
}
