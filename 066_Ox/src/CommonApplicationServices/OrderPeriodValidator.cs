/*
 * Checks an order period in three steps: the start date must not precede a fixed minimum, the end
 * must not precede the start, and the span may not exceed _maxdays days. The checks run in that
 * order, and each failure sets IsError and returns, so one period gets at most one message. The
 * single handler is built once into a static field returned by ValidateHandlers.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using System;

namespace Ox.CommonApplicationServices
{
    /// <summary >
    /// Validator for <see cref="IOrderPeriodEntity"/>
    /// </summary >
    /// <seealso cref="IOrderPeriodEntity" />
    sealed internal class OrderPeriodValidator : AbstractServiceValidatorBase<IOrderPeriodEntity>
    {
        #region Fields (2)

        /// <summary>
        /// Max Days
        /// </summary>
        private static int _maxdays = 2;

        /// <summary>
        /// List of Validate handlers for validation
        /// </summary>
        private static EntityValidateHandlers<IOrderPeriodEntity> handlers = init();

        #endregion Fields

        #region Methods

        private static EntityValidateHandlers<IOrderPeriodEntity> init()
        {
            return new EntityValidateHandlers<IOrderPeriodEntity>
            {
                new ValidateHandler<IOrderPeriodEntity, ResultService>(ValidatePeriod)
            };
        }

        private static void ValidatePeriod(IOrderPeriodEntity orderPeriodEntity, ResultService result)
        {
            //Dates minimum            
            DateTime minimalPeriod = new DateTime(2011, 12, 28);
            // These dates are read directly, without the HasValue tests the discount-rule checks
            // use, so there are no presence checks here.
            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, orderPeriodEntity.StartDate, minimalPeriod) < 0)
            {
                result.AppendLine(STRUtils.Format(SR.StartDateMinimum, minimalPeriod.ToShortDateString()));
                result.IsError = true;
                return;
            }

            //Validate dates coherence
            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, orderPeriodEntity.EndDate, orderPeriodEntity.StartDate) < 0)
            {
                result.AppendLine(SR.StartDateGreaterThanEndDate);
                result.IsError = true;
                return;
            }

            // TotalDays is fractional and the limit is exclusive: a span of exactly 2 days passes,
            // while 2 days and 1 hour gives about 2.04 and fails.
            if (orderPeriodEntity.EndDate.Subtract(orderPeriodEntity.StartDate).TotalDays > _maxdays)
            {
                result.AppendLine(STRUtils.Format(SR.DatesIntervalExceeds, _maxdays));
                result.IsError = true;
                return;
            }
        }

        protected override EntityValidateHandlers<IOrderPeriodEntity> ValidateHandlers
        {
            get { return handlers; }
        }

        #endregion Methods
    }    
}
