/*
 * Converts between the ValnetiaCultureInfo enum and the neutral ISO codes fr, es, en, it, nl, de
 * and ca, and resolves either form to a .NET CultureInfo. The enum-side methods are plain switches
 * over the same seven members, so CultureInfoName gives a non-empty code exactly when
 * IsSupported(enum) is true. The string-side methods first build a CultureInfo through the private
 * GetCultureInfo and reduce a specific culture to its neutral parent. They then compare the
 * lowercased neutral name with the constants. GetValnetiaCultureInfo chains these steps and falls
 * back to a caller-supplied default.
 */
using System;
using Ox.Framework.Sys.Utils;
using System.Globalization;
using Ox.Sys.JalsaLio.Ressources;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Maps between ValnetiaCultureInfo values and neutral ISO language codes for the seven
    /// supported languages.
    /// </summary>
    public static class CultureInfoHelper
    {
        /// <summary>
        /// "fr"
        /// </summary>
        public const string cst_Fr = "fr";
        /// <summary>
        /// "es"
        /// </summary>
        public const string cst_Es = "es";
        /// <summary>
        /// "en";
        /// </summary>
        public const string cst_En = "en";
        /// <summary>
        /// "it";
        /// </summary>
        public const string cst_It = "it";
        /// <summary>
        /// "nl";
        /// </summary>
        public const string cst_Nl = "nl";
        /// <summary>
        /// "de";
        /// </summary>
        public const string cst_De = "de";
        /// <summary>
        /// "ca";
        /// </summary>
        public const string cst_Ca = "ca";

        /// <summary>
        /// Returns the constant for each of the seven members; None and any other value yield
        /// String.Empty, which GetCultureInfo(enum) never passes on because it checks IsSupported
        /// first.
        /// </summary>
        public static string CultureInfoName(ValnetiaCultureInfo oemID)
        {
            switch (oemID)
            {
                case ValnetiaCultureInfo.fr:
                    return cst_Fr;
                case ValnetiaCultureInfo.es:
                    return cst_Es;
                case ValnetiaCultureInfo.en:
                    return cst_En;
                case ValnetiaCultureInfo.de:
                    return cst_De;
                case ValnetiaCultureInfo.it:
                    return cst_It;
                case ValnetiaCultureInfo.nl:
                    return cst_Nl;
                case ValnetiaCultureInfo.ca:
                    return cst_Ca;
                case ValnetiaCultureInfo.None:
                default:
                    return String.Empty;
            }
        }

        /// <summary>
        /// True for exactly the seven members that CultureInfoName maps to a code; both switches
        /// have to stay in step when a language is added.
        /// </summary>
        public static bool IsSupported(ValnetiaCultureInfo oemID)
        {
            switch (oemID)
            {
                case ValnetiaCultureInfo.fr:
                case ValnetiaCultureInfo.en:
                case ValnetiaCultureInfo.es:
                case ValnetiaCultureInfo.de:
                case ValnetiaCultureInfo.it:
                case ValnetiaCultureInfo.nl:
                case ValnetiaCultureInfo.ca:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Returns null, not an exception, for None or any unmapped value; for a supported value
        /// the lookup can still throw ValnetiaCultureInfoException if the runtime does not know the
        /// culture.
        /// </summary>
        public static CultureInfo GetCultureInfo(ValnetiaCultureInfo oemID)
        {
            if (IsSupported(oemID))
            {
                return GetCultureInfo(CultureInfoName(oemID));
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Wraps unknown culture names in ValnetiaCultureInfoException, with the underlying message
        /// added to the text.
        /// </summary>
        private static CultureInfo GetCultureInfo(string isoLang)
        {
            CultureInfo retour;

            try
            {
                // CultureInfo.GetCultureInfo returns a cached read-only instance and throws for
                // null or unknown names; both failures land in the catch below.
                retour = CultureInfo.GetCultureInfo(isoLang);
            }
            catch (Exception ex)
            {
                throw new ValnetiaCultureInfoException(STRUtils.Format(SR.ValnetiaCultureInfo_InvalidIsoLang, isoLang, ex.Message), ex);
            }

            return retour;
        }

        /// <summary>
        /// Never throws: any failure, including a null or unknown code, is caught and reported as
        /// false. Example: 'fr-FR' is specific, so its parent 'fr' is compared and the result is
        /// true; 'pt-BR' reduces to 'pt' and gives false.
        /// </summary>
        public static bool IsSupported(string isoLang)
        {
            bool retour;
            CultureInfo ci;

            try
            {
                ci = GetCultureInfo(isoLang);
                if (ci == null)
                {
                    retour = false;
                }
                else
                {
                    // Reducing a specific culture to its parent lets regional variants such as
                    // 'de-CH' count as their language.
                    string name = (ci.IsNeutralCulture) ? ci.Name : ci.Parent.Name;
                    switch (name.ToLowerInvariant())
                    {
                        case cst_Fr:
                        case cst_En:
                        case cst_Es:
                        case cst_De:
                        case cst_It:
                        case cst_Nl:
                        case cst_Ca:
                            retour = true;
                            break;
                        default:
                            retour = false;
                            break;
                    }
                }
            }
            catch
            {
                retour = false;
            }
            return retour;
        }

        /// <summary>
        /// Support and the mapping are both judged on the neutral name, so "fr-FR" gives fr; an
        /// unsupported code returns defaultLang, or throws when that is None.
        /// </summary>
        public static ValnetiaCultureInfo GetValnetiaCultureInfo(string isoLang, ValnetiaCultureInfo defaultLang)
        {
            try
            {
                // An unknown code throws ValnetiaCultureInfoException here, which the outer catch
                // rewraps.
                CultureInfo ci = GetCultureInfo(isoLang);
                string name = (ci.IsNeutralCulture) ? ci.Name : ci.Parent.Name;

                // IsSupported(name) builds the culture again from the neutral name and accepts the
                // same seven codes this switch handles.
                if (IsSupported(name))
                {
                    switch (name.ToLowerInvariant())
                    {
                        case cst_Fr:
                            return ValnetiaCultureInfo.fr;
                        case cst_De:
                            return ValnetiaCultureInfo.de;
                        case cst_Es:
                            return ValnetiaCultureInfo.es;
                        case cst_En:
                            return ValnetiaCultureInfo.en;
                        case cst_It:
                            return ValnetiaCultureInfo.it;
                        case cst_Nl:
                            return ValnetiaCultureInfo.nl;
                        case cst_Ca:
                            return ValnetiaCultureInfo.ca;
                        default:
                            if (defaultLang == ValnetiaCultureInfo.None)
                            {
                                throw new CultureInfoHelperException(STRUtils.Format(SR.CultureInfoUnsuportedLanguage, isoLang));
                            }
                            else
                            {
                                return defaultLang;
                            }
                    }
                }
                else
                {
                    // Example: 'pt-BR' with defaultLang en reduces to 'pt', fails the check and
                    // returns en.
                    if (defaultLang == ValnetiaCultureInfo.None)
                    {
                        throw new CultureInfoHelperException(STRUtils.Format(SR.CultureInfoUnsuportedLanguage, isoLang));
                    }
                    else
                    {
                        return defaultLang;
                    }
                }
            }
            catch (Exception ex)
            {

                // Every exception from the try is wrapped here, including the
                // CultureInfoHelperException thrown for an unsupported code with no default.
                // Callers therefore get the unexpected-error message with the specific exception
                // as InnerException.
                throw new CultureInfoHelperException(SR.CultureInfoUnexpectedError, ex);
            }
        }

        /// <summary>
        /// No fallback: any code whose language is not one of the seven throws.
        /// </summary>
        public static ValnetiaCultureInfo GetValnetiaCultureInfo(string isoLang)
        {
            return GetValnetiaCultureInfo(isoLang, ValnetiaCultureInfo.None);
        }
    }
}
