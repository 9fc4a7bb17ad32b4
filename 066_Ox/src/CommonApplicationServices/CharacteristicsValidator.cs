/*
 * Validates a characteristics entity in two ways. The product must be identified by OxId or SKU,
 * and the characteristic list must be non-empty, not too long, and made of named characteristics
 * whose names, values and value codes stay within fixed limits. No step returns early: every
 * failing rule appends its own message line and sets status 500 with sub-code 1002, so one call
 * can report many problems. The static handler list registers identification first, then lengths.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    [Serializable]
    internal sealed class CharacteristicsValidator
    : AbstractServiceValidatorBase<ICharacteristicsEntity>
    {
        /// <summary>
        /// Besides limiting name length, this value of 50 is also used as the cap on how many
        /// characteristics one entity may hold.
        /// </summary>
        const int cst_NameLength = 50;
        const int cst_ValueLength = 50;
        const int cst_SysNameLength = 50;
        /// <summary>
        /// Value codes are limited to 6 characters, far shorter than the 50 allowed for names and
        /// values.
        /// </summary>
        const int cst_ValueCodeLength = 6;

        /// <summary>
        /// Valide les longueurs des caracteristiques
        /// </summary>
        private static void ValidateLenght(ICharacteristicsEntity characteristics, ResultService result)
        {
           
            // An empty collection is reported, but the method goes on. The loop below then has
            // nothing to visit.
            if (characteristics.IsEmpty)
            {
                result.AppendLine(SR.CharacteristicsNotDefined);
                result.StatusCode = 500;
                result.StatusSubCode = 1002;
            }

            if (characteristics.Count > cst_NameLength)
            {
                result.AppendLine(STRUtils.Format(SR.CharacteristicsMax, new object[] { cst_NameLength }));
                result.StatusCode = 500;
                result.StatusSubCode = 1002;
            }

            // One-based position of the current characteristic, used in the undefined-name
            // message. The first characteristic reports 1.
            int i = 1;
            foreach (ICharacteristicEntity CaracteristicEntity in characteristics.Characteristics)
            {
                // A characteristic needs a Name or a SysName. For CharacteristicEntity, SysName
                // falls back to Name when blank, so both are blank only when Name is blank.
                if (STRUtils.IsNullOrEmptyOrWhiteSpace(CaracteristicEntity.Name) && STRUtils.IsNullOrEmptyOrWhiteSpace(CaracteristicEntity.SysName))
                {
                    result.AppendLine(STRUtils.Format(SR.CharacteristicsNameUndefined, i));
                    result.StatusCode = 500;
                    result.StatusSubCode = 1002;
                }
                // The limit of 300 caps how many values (and, below, value codes) one
                // characteristic may carry, not their length. Both cases use the same message.
                if (CaracteristicEntity.Values != null && CaracteristicEntity.Values.Length > 300)
                {
                    result.AppendLine(STRUtils.Format(SR.CharacteristicsValueMax, 300));
                    result.StatusCode = 500;
                    result.StatusSubCode = 1002;
                }
                if (CaracteristicEntity.ValueCodes != null && CaracteristicEntity.ValueCodes.Length > 300)
                {
                    result.AppendLine(STRUtils.Format(SR.CharacteristicsValueMax, 300));
                    result.StatusCode = 500;
                    result.StatusSubCode = 1002;
                }

                if (CaracteristicEntity.Name != null && CaracteristicEntity.Name.Length > cst_NameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.CharacteristicNameTooLong, CaracteristicEntity.Name, cst_NameLength));
                    result.StatusCode = 500;
                    result.StatusSubCode = 1002;
                }
                // For CharacteristicEntity, a blank sysName makes SysName return Name. A
                // 60-character Name with no SysName therefore fails both this check and the name
                // check above, adding two lines.
                if (CaracteristicEntity.SysName != null && CaracteristicEntity.SysName.Length > cst_SysNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.CharacteristicSysNameTooLong, CaracteristicEntity.SysName, cst_SysNameLength));
                    result.StatusCode = 500;
                    result.StatusSubCode = 1002;
                }
                if (CaracteristicEntity.Values != null)
                {
                    foreach (String value in CaracteristicEntity.Values)
                    {
                        // Null entries inside Values are skipped. Each value longer than 50
                        // characters adds its own line, so three long values add three lines.
                        if (value != null && value.Length > cst_ValueLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.CharacteristicsValueTooLong, value, cst_ValueLength));
                            result.StatusCode = 500;
                            result.StatusSubCode = 1002;
                        }
                    }
                }

                if (CaracteristicEntity.ValueCodes != null)
                {
                    foreach (String value in CaracteristicEntity.ValueCodes)
                    {
                        if (value != null && value.Length > cst_ValueCodeLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.CharacteristicsValueCodeTooLong, value, cst_ValueCodeLength));
                            result.StatusCode = 500;
                            result.StatusSubCode = 1002;
                        }
                    }
                }
                i += 1;
            }
            
        }

        /// <summary>
        /// valide OxId ou SKU
        /// </summary>
        private static void ValidateIdentifProduct(ICharacteristicsEntity characteristics, ResultService result)
        {
            /*
             * si OxId est null et si ItemSKU est vide ==> Erreur 
             */
            if (characteristics.OxId == null && STRUtils.IsNullOrEmptyOrWhiteSpace(characteristics.ItemSKU))
            {
                // Reached when OxId is null and the SKU is null, empty or whitespace. Unlike the
                // bundle rule, an OxId of 0 is not treated as missing here.
                result.AppendLine(SR.ProductIDNotDefined);
                result.StatusCode = 500;
                result.StatusSubCode = 1002;
            }
        }

        private static EntityValidateHandlers<ICharacteristicsEntity> init()
        {
            return new EntityValidateHandlers<ICharacteristicsEntity>
	        {
                new ValidateHandler< ICharacteristicsEntity,ResultService>(ValidateIdentifProduct),
                new ValidateHandler< ICharacteristicsEntity,ResultService>(ValidateLenght),
	        };
        }

        private static readonly EntityValidateHandlers<ICharacteristicsEntity> handlers = init();

        protected override EntityValidateHandlers<ICharacteristicsEntity> ValidateHandlers
        {
            get
            {
                return CharacteristicsValidator.handlers;
            }
        }
    }
}
