/*
 * Checks that a string property contains only the characters of one chosen AllowedChars class.
 * Each constructor stores the class and calls CalcRegEx, which points the instance at one of the
 * shared precompiled patterns. IsValidImplementation then matches the value against that pattern,
 * and a failure message carries the property description plus the class name.
 */
using System.ComponentModel.DataAnnotations;
using System.Text.RegularExpressions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    public class AllowedCharsAttribute : AlyCEValidationAttribute
    {
        #region Contructors

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="allowedChars">caratteri ammessi</param>
        public AllowedCharsAttribute(AllowedChars allowedChars)
        {
            _allowedChars = allowedChars;
            this.CalcRegEx();
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessage">Messaggio da restituire in caso di errore</param>
        /// <param name="allowedChars">caratteri ammessi</param>
        public AllowedCharsAttribute(string errorMessage, AllowedChars allowedChars)
            : base(errorMessage)
        {
            _allowedChars = allowedChars;
            this.CalcRegEx();

        }
        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessageAccessor"></param>
        /// <param name="allowedChars"></param>
        public AllowedCharsAttribute(System.Func<string> errorMessageAccessor, AllowedChars allowedChars)
            : base(errorMessageAccessor)
        {
            _allowedChars = allowedChars;
            this.CalcRegEx();
        }
        #endregion

        #region RegEx

        /// <summary>
        /// Set only in the constructors, and each of them calls CalcRegEx right after, so the
        /// active pattern always matches this value.
        /// </summary>
        private AllowedChars _allowedChars;
        private Regex _activeRegEx;
        /// <summary>
        /// Matches either an empty string or a single run of letters and digits, or three or more
        /// characters that start and end with a letter or digit with spaces allowed between them.
        /// So "A B" and "AB1" match, while " AB" and "AB " do not.
        /// </summary>
        private static Regex alphaNumericRegex = new Regex(@"(^[0-9a-zA-Z]*$)|(^[0-9a-zA-Z][0-9a-zA-Z ]+[0-9a-zA-Z]$)", RegexOptions.Compiled);
        private static Regex alphabeticalRegex = new Regex(@"^[A-Za-z ]+$", RegexOptions.Compiled);
        private static Regex numericRegex = new Regex(@"^[0-9 ]+$", RegexOptions.Compiled);
        /// <summary>
        /// Accepts the printable ASCII range from '!' through '}', the listed currency and accented
        /// symbols, tab, line feed, carriage return and space. At least one character is required.
        /// </summary>
        private static Regex limitedRegex = new Regex(@"^[!-}€£¥$°àèéìòù’" + "\t\n\r" + @" ]+$", RegexOptions.Compiled);
        /// <summary>
        /// Only letters and digits are accepted, with no spaces anywhere; the empty string also
        /// matches the first alternative.
        /// </summary>
        private static Regex alphaNumericNoSpaceRegex = new Regex(@"(^[0-9a-zA-Z]*$)|(^[0-9a-zA-Z][0-9a-zA-Z]+[0-9a-zA-Z]$)", RegexOptions.Compiled);
        private static Regex alphabeticalNoSpaceRegex = new Regex(@"^[A-Za-z]+$", RegexOptions.Compiled);
        private static Regex numericNoSpaceRegex = new Regex(@"^[0-9]+$", RegexOptions.Compiled);

        /// <summary>
        /// Null for NoFilter and for any enum value not handled in CalcRegEx.
        /// </summary>
        public Regex ActiveExpression { get => _activeRegEx;  }

        /// <summary>
        /// Calcola la regular expression in base ai dati configurati
        /// </summary>
        private void CalcRegEx()
        {
            // The patterns are static and shared by all instances, so each attribute only keeps a
            // reference and no pattern is compiled per instance.
            switch (_allowedChars)
            {
                case AllowedChars.AlphaNumeric:
                    _activeRegEx = alphaNumericRegex;
                    break;
                case AllowedChars.Alphabetical:
                    _activeRegEx = alphabeticalRegex;
                    break;
                case AllowedChars.Numeric:
                    _activeRegEx = numericRegex;
                    break;
                case AllowedChars.AlphaNumeric_NoSpace:
                    _activeRegEx = alphaNumericNoSpaceRegex;
                    break;
                case AllowedChars.Alphabetical_NoSpace:
                    _activeRegEx = alphabeticalNoSpaceRegex;
                    break;
                case AllowedChars.Numeric_NoSpace:
                    _activeRegEx = numericNoSpaceRegex;
                    break;
                case AllowedChars.Limited:
                    _activeRegEx = limitedRegex;
                    break;
                case AllowedChars.NoFilter:
                // Unknown enum values land here as well, so an unmapped member turns the check off
                // instead of failing it.
                default:
                    _activeRegEx = null;
                    break;
            }
        }

        #endregion

        #region AlyCEValidationAttribute Members

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.InvalidAllowedCharsAttribute; }
        }

        protected override string[] GetMessageArguments(string propertyDescription)
        {
            // The second argument is the enum member name, e.g. "Numeric_NoSpace", which the
            // message template receives.
            return new string[] { propertyDescription, _allowedChars.ToString() };
        }

        #endregion

        #region AlyCEValidationAttribute Implementation

        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            if (this._allowedChars == AllowedChars.NoFilter
                || this._activeRegEx == null)
                return true;
            // A non-string value becomes null here and passes. An empty or whitespace-only string
            // also passes, even for the NoSpace classes, because the pattern is never run on it.
            var stringToCheck = value as string;
            // Il null è ammesso per contratti con codice pari a null in caso
            // di intestazione StrutturaContrattuale

            if (!string.IsNullOrWhiteSpace(stringToCheck))
            {
                if (!_activeRegEx.IsMatch(stringToCheck))
                    return false;
            }

            return true;
        }

        #endregion
    }
}
