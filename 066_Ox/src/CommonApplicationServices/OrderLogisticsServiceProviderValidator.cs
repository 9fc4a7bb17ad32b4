/*
 * Validates a logistics service provider entry through a static handler list that init builds once
 * and ValidateHandlers hands to the base validator. The handlers run in the order ValnetiaId,
 * shipping note, then order id, all against one ResultService. The two local checks append a
 * localized message and set StatusCode to HTTP 500 rather than setting IsError.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderLogisticsServiceProviderValidator.
    /// </summary>
    /// <pdm.file path="OWSCoreDev/Modules/CommonModulePkg/OrderLogisticsServiceProvider/Entity/OrderLogisticsServiceProviderValidator.cs" />
    internal sealed class OrderLogisticsServiceProviderValidator : AbstractServiceValidatorBase<IOrderLogisticsServiceProviderEntity>
    {
        /// <summary>
        /// Maximum length of Instructions in characters; a note of exactly 100 characters passes
        /// and one of 101 fails.
        /// </summary>
        const int cst_ShippingNoteLength = 100;

        /// <summary>
        /// handlers.
        /// </summary>
        /// <pdm.target update=""/>
        static EntityValidateHandlers<IOrderLogisticsServiceProviderEntity> handlers = init();

        /// <summary>
        /// init.
        /// </summary>
        /// <returns>The validation handlers.</returns>
        static EntityValidateHandlers<IOrderLogisticsServiceProviderEntity> init()
        {
            return new EntityValidateHandlers<IOrderLogisticsServiceProviderEntity>()
            {
                new ValidateHandler<IOrderLogisticsServiceProviderEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId),
                new ValidateHandler<IOrderLogisticsServiceProviderEntity, ResultService>(ValidateShippingNote),
                new ValidateHandler<IOrderLogisticsServiceProviderEntity, ResultService>(ValidateOrderId)
            };
        }
        /// <summary>
        /// Validates the shipping note.
        /// </summary>
        /// <param name="LogisticsServiceProvider">The logistics service provider.</param>
        /// <param name="result">The result.</param>
        static void ValidateShippingNote(IOrderLogisticsServiceProviderEntity LogisticsServiceProvider, ResultService result)
        {
            // A null note is accepted; the entity constructor sets the note to a single space,
            // which passes with length 1.
            if (LogisticsServiceProvider.Instructions != null 
                && LogisticsServiceProvider.Instructions.Length > cst_ShippingNoteLength)
            {
                // The message is formatted with the full rejected text and the limit, so an
                // over-long note is echoed back in the result.
                result.AppendLine(STRUtils.Format(SR.LogisticsServiceProviderInstructionsTooLong,
                    LogisticsServiceProvider.Instructions, cst_ShippingNoteLength));
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError;
            }
        }
        /// <summary>
        /// Validates the orderId.
        /// </summary>
        /// <param name="ProgressState">The ProgressState.</param>
        /// <param name="result">The result.</param>
        static void ValidateOrderId(IOrderLogisticsServiceProviderEntity ProgressState, ResultService result)
        {
            // Zero counts as no order id. Because the entity constructor sets OrderID to 0, an
            // entity whose id was never assigned fails here.
            if (ProgressState.OrderID == 0)
            {
                result.AppendLine(STRUtils.Format(SR.ProgressOrderIdNull)); ;
                result.StatusCode = (int)System.Net.HttpStatusCode.InternalServerError;
            }
        }
        /// <summary>
        /// Gets the handlers.
        /// </summary>
        /// <value>The handlers.</value>
        /// <pdm.target update="Object"/>
        protected override EntityValidateHandlers<IOrderLogisticsServiceProviderEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
