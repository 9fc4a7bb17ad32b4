/*
 * Holds one currency as its numeric code, three-letter name and the currency symbol taken from a
 * CultureInfo. It is immutable once built, and only this assembly can construct it.
 */
using System;
using System.Globalization;
using System.Runtime.CompilerServices;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.Helpers
{

    [Serializable]
    /// <summary>
    /// Struct contenant les informations des CultureInfo Valnetia
    /// </summary>
    public struct OxCurrencyInfo
    {
        private readonly string symbol;
        private readonly int isoCode;
        private readonly string name;

        public int IsoCode
        {
            get
            {
                return this.isoCode;
            }
        }

        public string Symbol
        {
            get
            {
                return this.symbol;
            }
        }
        
        public string Name
        {
            get
            {
                return this.name;
            }
        }

        internal OxCurrencyInfo(CultureInfo cultureInfo, int isoCode, string name, bool oxCheckLanguage)
        {
            if (cultureInfo == null)
                throw new OxArgumentNullException("cultureInfo");

            // When requested, the culture name must also be accepted by CultureInfoHelper,
            // otherwise construction fails with OxCurrencyNotSupportedException naming that
            // culture.
            if (oxCheckLanguage && !CultureInfoHelper.IsSupported(cultureInfo.Name))
                throw new OxCurrencyNotSupportedException(cultureInfo.Name);

            // Only the symbol is copied out, so the CultureInfo itself is not kept.
            symbol = cultureInfo.NumberFormat.CurrencySymbol;
            this.isoCode = isoCode;
            this.name = name;
        }
    }
}
