/*
 * Validates a shipping type with two handlers in order: a name-length check, then the shared
 * ValnetiaId check from ValnetiaEntityValidator. init() builds the handler list once into a static
 * field, and ValidateHandlers hands it to the base class. A failed name check appends a formatted
 * message and sets StatusCode to 500.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity.Helpers;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    internal sealed class ShippingTypeValidator : AbstractServiceValidatorBase<IShippingTypeEntity>
    {
        /// <summary>
        /// The limit is inclusive: a 100-character name passes and a 101-character name fails.
        /// </summary>
        const int cst_ShippingTypeNameLength = 100;
        /// <summary>
        /// The field is initialized when the type is initialized, so all validator instances share
        /// one handler list.
        /// </summary>
        static private EntityValidateHandlers<IShippingTypeEntity> handlers = init();

        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IShippingTypeEntity> init()
        {
            return new EntityValidateHandlers<IShippingTypeEntity>(
                new ValidateHandler<IShippingTypeEntity, ResultService>(ValidateName),
                new ValidateHandler<IShippingTypeEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<IShippingTypeEntity>)
                );
        }

        /// <summary>Validate name.</summary>
        /// <param name="ShippingType">Shipping type entity.</param>
        /// <param name="result">Validator result.</param>
        private static void ValidateName(IShippingTypeEntity ShippingType, ResultService result)
        {
            // A null name skips the check, so the name is optional here, and an empty string also
            // passes.
            if (ShippingType.Name != null)
                if (ShippingType.Name.Length > cst_ShippingTypeNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ShippingTypeNameTooLong, ShippingType.Name, cst_ShippingTypeNameLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// AbstractValidator protected members.
        /// </summary>
        protected override EntityValidateHandlers<IShippingTypeEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
