/*
 * Checks campaign tracking entities with two static handlers: the name length check below and
 * ValnetiaEntityValidator's id check. The base class receives them through ValidateHandlers, and
 * each handler records failures on the ResultService it is given.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    internal sealed class CampaignTrackingValidator : AbstractServiceValidatorBase<ICampaignTrackingEntity>
    {
        #region Variables
        /// <summary>
        /// Upper bound on Name length, also inserted into the error message.
        /// </summary>
        private const int cst_CampaignTrackingNameLength = 100;

        #region Handlers
        private static EntityValidateHandlers<ICampaignTrackingEntity> handlers = init();
        private static EntityValidateHandlers<ICampaignTrackingEntity> init()
        {
			return new EntityValidateHandlers<ICampaignTrackingEntity>() {
                ValidateName, ValnetiaEntityValidator.ValidateValnetiaId<ICampaignTrackingEntity>
            };
        }
        #endregion Handlers
        #endregion Variables

        #region Validate
        /// <summary>
        /// Validation Name
        /// </summary>
        /// <param name="CampaignTracking">CampaignTracking entity</param>
        /// <param name="result">Result</param>
        private static void ValidateName(ICampaignTrackingEntity CampaignTracking, ResultService result)
        {
            // A null name is accepted; only names longer than 100 characters, such as one of 150,
            // produce an error.
            if ((CampaignTracking.Name != null) && (CampaignTracking.Name.Length > cst_CampaignTrackingNameLength))
            {
                // The message receives the full name followed by the limit.
                result.AppendLine(STRUtils.Format(SR.CampaignNameTooLong,CampaignTracking.Name,cst_CampaignTrackingNameLength));
                result.StatusCode = 500;
            }
        }
        #endregion Validate

        #region ValidatHandlers
        protected override EntityValidateHandlers<ICampaignTrackingEntity> ValidateHandlers
        {
            get { return handlers; }
        }
        #endregion ValidateHandlers

    }
}
