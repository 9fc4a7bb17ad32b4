/*
 * Three static checks on a country code string, each an exact, case-sensitive comparison with no
 * trimming or case folding, so callers must pass the code in the casing each method expects.
 */
namespace Ox.InternalConstants.DataPlug
{
    internal static class CountryRules
    {
        #region Custom sales rules

        /// <summary>
        /// Returns false only for the 29 upper-case two-letter codes listed below and true for
        /// anything else, including null, an empty string or lower case, so "DE" gives false while
        /// "de" gives true.
        /// </summary>
        public static bool IsCountryOutsideEU(string countryISOCode)
        {
            switch (countryISOCode)
            {
                case "DE": /*GERMANY*/
                case "AT": /*AUSTRIA*/
                case "BE": /*BELGIUM*/
                case "BG": /*BULGARIA*/
                case "CY": /*CYPRUS*/
                case "HR": /*CROATIA*/
                case "DK": /*DENMARK*/
                case "ES": /*SPAIN*/
                case "EE": /*ESTONIA*/
                case "FI": /*FINLAND*/
                case "FR": /*FRANCE*/
                case "GR": /*GREECE*/
                case "HU": /*HUNGARY*/
                case "IE": /*IRELAND*/
                case "IT": /*ITALY*/
                case "LV": /*LATVIA*/
                case "LT": /*LITHUANIA*/
                case "LU": /*LUXEMBOURG*/
                case "MT": /*MALTA*/
                case "MC": /*MONACO*/
                case "NL": /*NETHERLANDS*/
                case "PL": /*POLAND*/
                case "PT": /*PORTUGAL*/
                case "CZ": /*CZECH REPUBLIC*/
                case "RO": /*ROMANIA*/
                case "GB": /*UNITED KINGDOM*/
                case "SK": /*SLOVAKIA*/
                case "SI": /*SLOVENIA*/
                case "SE": /*SWEDEN*/
                    return false;
                default:
                    break;
            }
            return true;
        }
      

        public static bool IsCountryCanaryIslands(string countryISOCode)
        {
            // Matches only the lower-case code, unlike the upper-case list above, so "CA" returns
            // false.
            return (countryISOCode == "ca");
        }

        public static bool IsCountryCeutaAndMelilla(string countryISOCode)
        {
            // Same exact lower-case match; null or "XC" returns false.
            return (countryISOCode == "xc");
        }

        #endregion
    }
}
