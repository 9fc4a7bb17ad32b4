/*
 * Describes the pieces of a multi-part text field: a mask holding a piece's character count and
 * derived display width, and a part holding its type, state flags, current and previous value and
 * alignment. FillPart pads a part's value to its width with a fill character on the aligned side.
 * The placeholder is a string of the same width made of the type's placeholder character.
 */
using System;
using System.Linq;

namespace SolraDex.AlyCE.UI.Components
{
    public class MultiTextMask
    {
        private const int CharSize = 10;
        public int NumChars { get; set; }
        /// <summary>
        /// Keeps the constructor's count so that a NumChars shrunk or zeroed at runtime can be
        /// restored.
        /// </summary>
        public int DefaultNumChars { get; private set; }

        public bool? UpperCase { get; set; }
        public bool? LowerCase { get; set; }

        public MultiTextMask(int numChars)
        {
            NumChars = numChars;
            DefaultNumChars = numChars;
            // New masks default to upper case; LowerCase stays null.
            UpperCase = true;
        }

        /// <summary>
        /// CharSize is 10, so a mask of 8 chars is 80 wide.
        /// </summary>
        public int Size { get { return NumChars * CharSize; } }

        public override string ToString()
        {
            return string.Format("NumChars: {0}", NumChars);
        }
    }

    public class MultiTextPart
    {
        public const char NumericPlaceholderChar = '0';
        public const char AlphanumericPlaceholderChar = ' ';
        public const char GenericPlaceholderChar = '_';

        #region Static

        /// <summary>
        /// A fixed block: numeric so it pads with '0', read-only, disabled and left out of
        /// validation.
        /// </summary>
        public static MultiTextPart Zeros(int numChars)
        {
            var part = new MultiTextPart(MultiTextType.Numeric, numChars) { Readonly = true, Enabled = false, Validate = false };
            part.FillPlaceHolder();
            return part;
        }

        #endregion

        #region Properties

        internal bool Readonly { get; set; }
        
        public MultiTextType Type { get; set; }
        
        /// <summary>
        /// '0' for numeric parts and '_' for any other type; PlaceHolderChar uses the same mapping.
        /// </summary>
        public virtual char EmptyCharValue
        {
            get
            {
                switch (Type)
                {
                    case MultiTextType.Numeric: return NumericPlaceholderChar;
                }
                return GenericPlaceholderChar;
            }
        }
        
        public string RegExp { get; set; }
        
        public bool Enabled { get; set; }

        public bool Validate { get; set; }
        
        public bool IsValid { get; set; }

        public MultiTextMask Mask { get; private set; }
        
        public string Placeholder { get; set; }
        
        public string Value { get; set; }

        public string PreviousValue { get; set; }

        public MultiTextAlignmentType Alignment { get; set; }

        #endregion

        #region Constructor
        
        public MultiTextPart(MultiTextType type, int numChars)
        {
            Type = type;
            Enabled = true;
            Validate = true;
            IsValid = true;
            Mask = new MultiTextMask(numChars);
            Value = string.Empty;

            FillPlaceHolder();
        }
        
        #endregion

        #region Public members

        /// <summary>
        /// Pads the current Value with c rather than replacing it: an empty Value of 3 chars
        /// becomes "000" with '0'.
        /// </summary>
        public void Fill(char c)
        {
            var partValue = FillPart(this, c);
            Value = partValue;
        }

        #endregion

        #region Internal Memebers

        internal static string FillPart(MultiTextPart part, char emptyCharValue)
        {
            return FillPart(part, part.Value, emptyCharValue);
        }

        /// <summary>
        /// A null value counts as empty. A value longer than the mask becomes all fill characters;
        /// otherwise, with NumChars 5 and "42", right alignment gives "00042" and left gives
        /// "42000". Any other Alignment throws ArgumentOutOfRangeException.
        /// </summary>
        internal static string FillPart(MultiTextPart part, string actualValue, char emptyCharValue)
        {
            int partNumChars = part.Mask.NumChars;
            int diffLen = partNumChars - (actualValue ?? string.Empty).Length;

            if (diffLen < 0)
            {
                return string.Join(string.Empty, Enumerable.Repeat(emptyCharValue, partNumChars));
            }

            string spaces = string.Join(string.Empty, Enumerable.Repeat(emptyCharValue, diffLen));
            
            string partVal = actualValue;
            switch (part.Alignment)
            {
                case MultiTextAlignmentType.Left:
                    partVal += spaces;
                    break;
                case MultiTextAlignmentType.Right:
                    partVal = spaces + partVal;
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }
            return partVal;
        }
        
        /// <summary>
        /// Placeholder is a fixed-length string built from Mask.NumChars, so it has to be rebuilt
        /// whenever that count changes.
        /// </summary>
        internal void FillPlaceHolder()
        {
            string value = string.Join(string.Empty, Enumerable.Repeat(PlaceHolderChar, Mask.NumChars));

            Placeholder = value;
        }

        #endregion

        public virtual char PlaceHolderChar
        {
            get
            {
                switch (Type)
                {
                    case MultiTextType.Numeric: return NumericPlaceholderChar;
                }
                return GenericPlaceholderChar;
            }
        }

        public override string ToString()
        {
            return string.Format("Type: {0}, Enabled: {1}, Validate: {2}, Mask: {3}, Value: {4}", Type, Enabled, Validate, Mask, Value);
        }
    }
}
