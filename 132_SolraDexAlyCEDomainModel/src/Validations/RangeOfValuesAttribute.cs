/*
 * Accepts a value only if its invariant-culture text appears in the list of allowed values that
 * the owning entity returns for this member. For example, 1.5m is looked up as "1.5".
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    public class RangeOfValuesAttribute : AlyCEValidationAttribute
    {
        public String RangeName { get; set; }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.OutOfRangeValue; }
        }

        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            if (value == null)
            {
                // Se vuol dire che stiamo lavorando su nulli e prima è stato superato con successo il controllo
                // su AllowsNull.
                return true;
            }

            var valueString = Convert.ToString(value, CultureInfo.InvariantCulture);
            var entity = validationContext.ObjectInstance as BaseEntity;
            // An owner that is not a BaseEntity makes the value fail, since there is no list to
            // check against.
            if (entity == null)
                return false;

            return entity.GetRangeValueCollection(validationContext.MemberName).Contains(valueString);
        }

    }
}
