/*
 * Validator for campaign tracking lists whose handler list is empty, so it adds no checks of its
 * own. ValidateHandlers hands that empty list to the base class.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validateur d'une liste d'URLs de campagne publicitaire
    /// </summary>
    internal sealed class CampaignTrackingListValidator : AbstractServiceValidatorBase<ICampaignTrackingListEntity>
    {
        #region Handlers
        private static EntityValidateHandlers<ICampaignTrackingListEntity> handlers = init();
        private static EntityValidateHandlers<ICampaignTrackingListEntity> init()
        {
            // Add a handler here to give this type a check; the static field shares the list with
            // every instance.
            return new EntityValidateHandlers<ICampaignTrackingListEntity>() {
                
            };
        }
        #endregion Handlers

        #region ValidatHandlers
        protected override EntityValidateHandlers<ICampaignTrackingListEntity> ValidateHandlers
        {
            get { return handlers; }
        }
        #endregion ValidateHandlers

    }
}
