/*
 * Declares threshold attributes that compare a property value with a bound fixed when the
 * attribute is built, plus a maximum text length check. ThresholdAttribute turns the value into an
 * invariant string, lets the subclass parse it back into a comparable type, and compares the bound
 * against it. The subclass's Comparison decides which sign of that result is valid. Because the
 * bound is the left operand, Greater means the value must be strictly below the bound and Lower
 * means strictly above it.
 */
using System;
using System.Globalization;
using System.Text;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Subclasses supply the parser, the bound and the operator, and each of them also picks its
    /// own message code.
    /// </summary>
    public abstract class ThresholdAttribute : AlyCEValidationAttribute
    {



        /// <summary>
        /// Convert property tipically as <see cref="string"/> into <see cref="IComparable"/> resulting type
        /// </summary>
        /// <param name="invariantValue">Invariant string value</param>
        /// <returns>Result of property conversion</returns>
        protected abstract IComparable Convert(string invariantValue);

        /// <summary>
        /// Get internal raw property data for comparison
        /// </summary>
        protected abstract IComparable AcceptedValue { get; }

        /// <summary>
        /// Get operation to be applied in comparison
        /// </summary>
        protected abstract OperationEnum Comparison { get; }

        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            // A value that does not implement IConvertible throws here instead of failing
            // validation. Null never gets this far because of the base null check.
            var stringValue = (System.IConvertible)value;
            // The round trip through an invariant string lets one parser per subclass handle any
            // convertible input, such as an int, long or string value for the integer bounds.
            var converted = this.Convert(stringValue.ToString(System.Globalization.CultureInfo.InvariantCulture));

            // The result is positive when the bound is larger than the value, zero when they are
            // equal and negative when the bound is smaller.
            var result = this.AcceptedValue.CompareTo(converted);
            return IsValidImplementationInternal(result);

        }

        /// <summary>
        /// Protected, so a subclass can apply the same operator mapping to a comparison result it
        /// computes itself.
        /// </summary>
        protected bool IsValidImplementationInternal(int comparisonResult)
        {
            // Operators not listed, and a sign that does not match the operator, fall through to
            // false.
            switch (this.Comparison)
            {
                case OperationEnum.Greater:
                    if (comparisonResult > 0)//>
                    {
                        return true;
                    }
                    break;
                case OperationEnum.GreaterOrEqual:
                    if (comparisonResult >= 0)
                    {
                        return true;
                    }
                    break;
                case OperationEnum.Lower:
                    if (comparisonResult < 0)
                    {
                        return true;
                    }
                    break;
                case OperationEnum.LowerOrEqual:
                    if (comparisonResult <= 0)
                    {
                        return true;
                    }
                    break;


            }
            return false;
        }
    }


    /// <summary>
    /// Both the bound and the value are turned to UTC before comparing. A value equal to the bound
    /// fails, since Greater requires the bound to be strictly later.
    /// </summary>
    public class MaxDateTimeValueAttribute : ThresholdAttribute
    {
        protected DateTime _accepted;

        public MaxDateTimeValueAttribute(string value)
        {
            // The bound string is parsed with the invariant culture, and a string without zone
            // information is treated as local time by ToUniversalTime.
            this._accepted = DateTime.Parse(value, System.Globalization.CultureInfo.InvariantCulture).ToUniversalTime();
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            // A DateTime value arrives here as its invariant general-format text, which holds
            // whole seconds only, so any fraction of a second is dropped before comparing.
            var result = DateTime.Parse((invariantValue).ToString(CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
            // The value is turned to UTC, as the bound is, so both are compared in the same zone.
            result = result.ToUniversalTime();

            return result;
        }

        protected override System.IComparable AcceptedValue
        {
            get
            {
                return _accepted;
            }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Greater; }
        }
    }

    /// <summary>
    /// Mirror of the maximum date check using Lower: only dates strictly after the bound pass.
    /// </summary>
    public class MinDateTimeValueAttribute : ThresholdAttribute
    {
        protected DateTime _accepted;

        public MinDateTimeValueAttribute(string value)
        {
            this._accepted = DateTime.Parse(value, System.Globalization.CultureInfo.InvariantCulture).ToUniversalTime();
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            var result = DateTime.Parse((invariantValue).ToString(CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
            result = result.ToUniversalTime();

            return result;
        }

        protected override System.IComparable AcceptedValue
        {
            get
            {
                return _accepted;
            }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Lower; }
        }
    }

    /// <summary>
    /// With a bound of "0", a value of 0 fails and 0.01 passes, because Lower requires the bound to
    /// be strictly below the value.
    /// </summary>
    public class MinDecimalValueAttribute : ThresholdAttribute
    {
        protected decimal _accepted;

        public MinDecimalValueAttribute(string value)
        {
            // Invariant parsing means the bound uses '.' as the decimal separator, e.g. "12.5".
            this._accepted = System.Convert.ToDecimal(value, System.Globalization.CultureInfo.InvariantCulture);
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            return System.Convert.ToDecimal(invariantValue, System.Globalization.CultureInfo.InvariantCulture);
        }

        protected override System.IComparable AcceptedValue
        {
            get { return _accepted; }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Lower; }
        }

    }
    /// <summary>
    /// With a bound of "100", 99.99 passes and 100 fails.
    /// </summary>
    public class MaxDecimalValueAttribute : ThresholdAttribute
    {
        protected decimal _accepted;

        public MaxDecimalValueAttribute(string value)
        {
            this._accepted = System.Convert.ToDecimal(value, System.Globalization.CultureInfo.InvariantCulture);
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            return System.Convert.ToDecimal(invariantValue, System.Globalization.CultureInfo.InvariantCulture);
        }

        protected override System.IComparable AcceptedValue
        {
            get { return _accepted; }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Greater; }
        }

    }


    /// <summary>
    /// This is not a threshold: it checks string length directly, and non-string values pass.
    /// </summary>
    public class MaxTextLengthAttribute : AlyCEValidationAttribute
    {
        #region Constructors

        /// <summary>
        /// Any negative value turns the check off, since the test below requires maxLength to be
        /// greater than -1.
        /// </summary>
        protected int maxLength;

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="maxLength">Lunghezza massima accetabile. -1 significa no check</param>
        public MaxTextLengthAttribute(int maxLength)
        {
            this.maxLength = maxLength;
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessage">Messaggio da restituire in caso di errore</param>
        /// <param name="maxLength">Lunghezza massima accetabile. -1 significa no check</param>
        public MaxTextLengthAttribute(string errorMessage, int maxLength)
            : base(errorMessage)
        {
            this.maxLength = maxLength;
        }
        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessageAccessor"></param>
        /// <param name="maxLength">Lunghezza massima accetabile. -1 significa no check</param>
        public MaxTextLengthAttribute(System.Func<string> errorMessageAccessor, int maxLength)
            : base(errorMessageAccessor)
        {
            this.maxLength = maxLength;
        }

        #endregion

        #region AlyCEValidationAttribute Members

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.InvalidMaxTextLength; }
        }

        protected override string[] GetMessageArguments(string propertyDescription)
        {
            // The limit is passed as the second message argument, after the property description.
            return new string[] { propertyDescription, System.Convert.ToString(this.maxLength) };
        }

        #endregion

        #region AlyCEValidationAttribute Implementation

        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            var stringToCheck = value as string;
            // With maxLength 5, "abcde" passes and "abcdef" (length 6) fails; null passes.
            if (stringToCheck != null
                && this.maxLength > -1
                && stringToCheck.Length > this.maxLength)
                return false;
            return true;
        }

        #endregion
    }


    /// <summary>
    /// With a bound of "10", 9 passes and 10 fails.
    /// </summary>
    public class MaxIntValueAttribute : ThresholdAttribute
    {
        protected int _accepted;

        public MaxIntValueAttribute(string value)
        {
            this._accepted = System.Convert.ToInt32(value);
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            return System.Convert.ToInt32(invariantValue);
        }

        protected override System.IComparable AcceptedValue
        {
            get { return _accepted; }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Greater; }
        }

    }
    /// <summary>
    /// With a bound of "0", 1 passes and 0 fails.
    /// </summary>
    public class MinIntValueAttribute : ThresholdAttribute
    {
        protected int _accepted;

        public MinIntValueAttribute(string value)
        {
            this._accepted = System.Convert.ToInt32(value);
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.Value_Not_Allowed; }
        }

        protected override System.IComparable Convert(string invariantValue)
        {
            return System.Convert.ToInt32(invariantValue);
        }

        protected override System.IComparable AcceptedValue
        {
            get { return _accepted; }
        }

        protected override OperationEnum Comparison
        {
            get { return OperationEnum.Lower; }
        }

    }
}
