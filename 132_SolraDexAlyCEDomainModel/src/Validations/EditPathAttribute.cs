/*
 * Validates an edit path made of three '|'-separated segments. The first segment is a document
 * relation type within the TypeOfDocumentRelationEnum range, and what the second must hold depends
 * on it. Null or empty passes; a non-string value fails.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    public class EditPathAttribute : AlyCEValidationAttribute
    {
        public override MessageCodes ValidationCode
        {
            get
            {
                return MessageCodes.InvalidEditPathAttribute;
            }
        }

        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            if (!(value is String))
                return false;

            var editPath = (string)value;

            if (string.IsNullOrEmpty(editPath))
                return true;

            var splittedPath = editPath.Split('|');

            // Exactly three segments are required, so "a|b" and "a|b|c|d" fail. The third segment
            // is not checked any further.
            if (!splittedPath.Any() || splittedPath.Length != 3)
                return false;

            int typeOfDocRel;

            if (!Int32.TryParse(splittedPath[0], out typeOfDocRel))
                return false;

            // This range check relies on STD_EVENTS and POR_OPEN being the lowest and highest
            // members.
            if (typeOfDocRel > (int)TypeOfDocumentRelationEnum.POR_OPEN || typeOfDocRel < (int)TypeOfDocumentRelationEnum.STD_EVENTS)
                return false;

            // For the two event types, the second segment must parse to an integer within that
            // type's own enum range. For DYN_CONDITION it must be empty, and any other type in
            // range needs the literal "1000".
            if (typeOfDocRel == (int)TypeOfDocumentRelationEnum.STD_EVENTS)
            {
                int PunctOfDocRel;

                if (!Int32.TryParse(splittedPath[1], out PunctOfDocRel))
                    return false;

                return (PunctOfDocRel >= (int)PunctOfDocRelationEnum.CREATION && PunctOfDocRel <= (int)PunctOfDocRelationEnum.AUTO_SAVE);
            }
            else if (typeOfDocRel == (int)TypeOfDocumentRelationEnum.POR_EVENTS)
            {
                int PuncOrdinary;

                if (!Int32.TryParse(splittedPath[1], out PuncOrdinary))
                    return false;

                return (PuncOrdinary >= (int)PunctOrdinaryRelationEnum.CREATION && PuncOrdinary <= (int)PunctOrdinaryRelationEnum.CREDIT_NOTE);
            }
            else if (typeOfDocRel == (int)TypeOfDocumentRelationEnum.DYN_CONDITION)
                return string.IsNullOrEmpty(splittedPath[1]);
            else
                return string.Equals(splittedPath[1], "1000", StringComparison.InvariantCultureIgnoreCase);
        }
    }
}
