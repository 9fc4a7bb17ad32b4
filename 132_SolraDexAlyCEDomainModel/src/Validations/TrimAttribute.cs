/*
 * Rejects strings that begin or end with a space on the sides the attribute is set to check. Two
 * private flags hold the state, and TrimType is only a view of them: reading it rebuilds the mode
 * from the flags, and writing it sets both flags.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    // The trim modes are SolraDex.AlyCE.DomainModel.TrimTypes, the ones the metadata stores.
    public class TrimAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Setting Both and reading it back gives Both. Any unlisted value that is written is
        /// stored as None.
        /// </summary>
        public TrimTypes TrimType
        {
            get
            {
                TrimTypes trim = TrimTypes.None;
                if (this.leftTrim && this.rightTrim)
                {
                    trim = TrimTypes.Both;
                }
                else if (this.leftTrim)
                {
                    trim = TrimTypes.LeftOnly;
                }
                else if (this.rightTrim)
                {
                    trim = TrimTypes.RightOnly;
                }
                else
                {
                    trim = TrimTypes.None;
                }

                return trim;
            }
            set
            {
                switch (value)
                {
                    case TrimTypes.Both:
                        this.leftTrim = true;
                        this.rightTrim = true;
                        break;
                    case TrimTypes.LeftOnly:
                        this.rightTrim = false;
                        this.leftTrim = true;
                        break;
                    case TrimTypes.RightOnly:
                        this.rightTrim = true;
                        this.leftTrim = false;
                        break;
                    case TrimTypes.None:
                    default:
                        this.rightTrim = false;
                        this.leftTrim = false;
                        break;
                }
            }
        }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.TrimRequired; }
        }

        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            // Only the space character counts, so a leading tab passes. With Both set, "ab "
            // passes the left test and then fails the right one. Null and empty strings pass.
            var stringToCheck = value as string;
            // Il null è ammesso per contratti con codice pari a null in caso
            // di intestazione StrutturaContrattuale
            if (!string.IsNullOrEmpty(stringToCheck))
            {
                //Trim left
                if (this.leftTrim && stringToCheck.StartsWith(" "))
                    return false;

                //trim right
                else if (this.rightTrim && stringToCheck.EndsWith(" "))
                    return false;
            }


            return true;
        }

        /// <summary>
        /// Both flags are false by default, so an attribute whose TrimType is never set accepts
        /// every string.
        /// </summary>
        private bool leftTrim;
        private bool rightTrim;

    }
}
