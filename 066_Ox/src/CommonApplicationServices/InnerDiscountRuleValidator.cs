/*
 * Holds the discount-rule checks shared by the entity validators. Each public check takes a rule
 * and a ResultService, returns at once when the rule is null, and appends localized messages to
 * the result. Date problems set IsError and stop at the first failure, while the coupon, name,
 * value and grid checks set StatusCode to 500 and may add several messages. ValidateGridSteps runs
 * ValidSteps over ten numbered step pairs and, unlike the other checks, writes clamped lower step
 * values back onto the rule, so validating a rule can also change it.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.InternalConstants.WebServiceCRUD;
using Ox.Sys.JalsaLio;
using System;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Static and internal with no state besides two length limits, so the same checks can be
    /// shared by several validators in this assembly.
    /// </summary>
    static internal class InnerDiscountRuleValidator
    {
        #region public const

        private const int cst_DiscountCouponLength = 20;
        private const int cst_DiscountRuleNameLength = 50;

        #endregion public const

        /// <summary>
        /// Requires start and end dates to be both set or both empty, the start not to fall before
        /// a fixed minimum, and the end not to come before the start. Each failure returns, so a
        /// call adds at most one date message. Two empty dates pass.
        /// </summary>
        public static void ValidateDates(IDiscountRuleEntity discountRule, ResultService result)
        {
            if (discountRule == null)
            {
                return;
            }

            //Validate start date minimum            
            DateTime startDateMinimum = new DateTime(2010, 01, 15);

            if (discountRule.StartDate.HasValue)
            {
                // Checked first, so a too-early start is reported even when the end date is also
                // missing.
                if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, discountRule.StartDate.Value, startDateMinimum) < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.StartDateMinimum, startDateMinimum.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }

            //Validate dates coherence
            if (discountRule.StartDate.HasValue)
            {
                // A start date without an end date fails.
                if (!discountRule.EndDate.HasValue)
                {
                    result.AppendLine(STRUtils.Format(SR.EndOrderDateIsNull, startDateMinimum.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }

            if (!discountRule.StartDate.HasValue)
            {
                // The mirror case: an end date without a start date also fails.
                if (discountRule.EndDate.HasValue)
                {
                    result.AppendLine(STRUtils.Format(SR.StartOrderDateIsNull, startDateMinimum.ToShortDateString()));
                    result.IsError = true;
                    return;
                }
            }

            //Validate dates coherence
            if (discountRule.StartDate.HasValue)
            {
                if (discountRule.EndDate.HasValue)
                {
                    // An end before the start fails; equal values compare as 0 and pass.
                    if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, discountRule.EndDate.Value, discountRule.StartDate.Value) < 0)
                    {
                        result.AppendLine(SR.StartDateGreaterThanEndDate);
                        result.IsError = true;
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// The coupon is optional: null, empty or whitespace passes. Otherwise more than 20
        /// characters fails with status 500, so a 21-character coupon fails and a 20-character one
        /// passes.
        /// </summary>
        public static void ValidateDiscountCoupon(IDiscountRuleEntity discountRule, ResultService result)
        {
            if (discountRule == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(discountRule.DiscountCoupon))
            {
                return;
            }

            if (discountRule.DiscountCoupon.Length > cst_DiscountCouponLength)
            {
                result.AppendLine(STRUtils.Format(SR.DiscountCouponTooLong, cst_DiscountCouponLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// The name is required and may have at most 50 characters. The two ifs cannot both fire
        /// because the length test needs a non-blank name, so a call adds at most one message.
        /// </summary>
        public static void ValidateDiscountRuleName(IDiscountRuleIdEntity discountRuleId, ResultService result)
        {
            if (discountRuleId == null)
            {
                return;
            }

            if (STRUtils.IsNullOrEmptyOrWhiteSpace(discountRuleId.Name))
            {
                result.AppendLine(SR.DiscountRuleNameMandatory);
                result.StatusCode = 500;
            }

            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(discountRuleId.Name) && discountRuleId.Name.Length > cst_DiscountRuleNameLength)
            {
                result.AppendLine(STRUtils.Format(SR.DiscountRuleNameTooLong, discountRuleId.Name, cst_DiscountRuleNameLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// A value of 0 skips all range checks. For Percentage the value must lie in 0 to 100, and
        /// for NewPrice in 0 to 999999, both inclusive. Other discount types get no range check.
        /// Example: Percentage with 150 appends a message built from 150, 0 and 100 and sets status
        /// 500.
        /// </summary>
        public static void ValidateDiscountRuleValue(IDiscountRuleEntity discountRule, ResultService result)
        {
            if (discountRule == null)
            {
                return;
            }

            if (discountRule.DiscountValue != 0)
            {
                if (discountRule.DiscountType == ProductDiscountType.Percentage)
                {
                    if (discountRule.DiscountValue > 100 || discountRule.DiscountValue < 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.DiscountPercentageNotValid, discountRule.DiscountValue, 0, 100));
                        result.StatusCode = 500;
                        return;
                    }
                }

                if (discountRule.DiscountType == ProductDiscountType.NewPrice)
                {
                    if (discountRule.DiscountValue > 999999 || discountRule.DiscountValue < 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.DiscountNewPriceNotValid, discountRule.DiscountValue, 0, 999999));
                        result.StatusCode = 500;
                    }
                }
            }
        }

        /// <summary>
        /// Runs the same two-part pattern for steps 1 to 10: check the lower value and result
        /// through ValidSteps, then store the possibly clamped lower value back. No ordering
        /// between step thresholds is checked, so step 2 may be lower than step 1.
        /// </summary>
        public static void ValidateGridSteps(IDiscountRuleEntity discountRule, ResultService result)
        {
            if (discountRule == null)
            {
                return;
            }

            //Step 1
            double gridLowerStep1Value = discountRule.GridLowerStep1Value ?? 0;
            // A null lower value is checked as 0, which passes the negative test, so for an unset
            // step only its result is really checked.
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep1Value, discountRule.GridLowerStep1Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep1Value.HasValue)
            {
                // Writes back only when the step had a value and ValidSteps changed it, so a null
                // step stays null instead of becoming 0. Example: a stored 3e9 comes back as
                // 2147483647 and replaces the stored value.
                if (discountRule.GridLowerStep1Value != gridLowerStep1Value)
                {
                    discountRule.GridLowerStep1Value = gridLowerStep1Value;
                }
            }

            //Step 2
            double gridLowerStep2Value = discountRule.GridLowerStep2Value ?? 0;
            // Steps 2 to 10 repeat step 1, so changing how one step is handled means editing all
            // ten blocks alike.
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep2Value, discountRule.GridLowerStep2Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep2Value.HasValue)
            {
                if (discountRule.GridLowerStep2Value != gridLowerStep2Value)
                {
                    discountRule.GridLowerStep2Value = gridLowerStep2Value;
                }
            }

            //Step 3
            double gridLowerStep3Value = discountRule.GridLowerStep3Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep3Value, discountRule.GridLowerStep3Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep3Value.HasValue)
            {
                if (discountRule.GridLowerStep3Value != gridLowerStep3Value)
                {
                    discountRule.GridLowerStep3Value = gridLowerStep3Value;
                }
            }

            //Step 4
            double gridLowerStep4Value = discountRule.GridLowerStep4Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep4Value, discountRule.GridLowerStep4Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep4Value.HasValue)
            {
                if (discountRule.GridLowerStep4Value != gridLowerStep4Value)
                {
                    discountRule.GridLowerStep4Value = gridLowerStep4Value;
                }
            }

            //Step 5
            double gridLowerStep5Value = discountRule.GridLowerStep5Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep5Value, discountRule.GridLowerStep5Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep5Value.HasValue)
            {
                if (discountRule.GridLowerStep5Value != gridLowerStep5Value)
                {
                    discountRule.GridLowerStep5Value = gridLowerStep5Value;
                }
            }

            //Step 6
            double gridLowerStep6Value = discountRule.GridLowerStep6Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep6Value, discountRule.GridLowerStep6Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep6Value.HasValue)
            {
                if (discountRule.GridLowerStep6Value != gridLowerStep6Value)
                {
                    discountRule.GridLowerStep6Value = gridLowerStep6Value;
                }
            }

            //Step 7
            double gridLowerStep7Value = discountRule.GridLowerStep7Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep7Value, discountRule.GridLowerStep7Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep7Value.HasValue)
            {
                if (discountRule.GridLowerStep7Value != gridLowerStep7Value)
                {
                    discountRule.GridLowerStep7Value = gridLowerStep7Value;
                }
            }

            //Step 8
            double gridLowerStep8Value = discountRule.GridLowerStep8Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep8Value, discountRule.GridLowerStep8Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep8Value.HasValue)
            {
                if (discountRule.GridLowerStep8Value != gridLowerStep8Value)
                {
                    discountRule.GridLowerStep8Value = gridLowerStep8Value;
                }
            }

            //Step 9
            double gridLowerStep9Value = discountRule.GridLowerStep9Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep9Value, discountRule.GridLowerStep9Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep9Value.HasValue)
            {
                if (discountRule.GridLowerStep9Value != gridLowerStep9Value)
                {
                    discountRule.GridLowerStep9Value = gridLowerStep9Value;
                }
            }

            //Step 10
            double gridLowerStep10Value = discountRule.GridLowerStep10Value ?? 0;
            ValidSteps(discountRule.GridDiscountType, ref gridLowerStep10Value, discountRule.GridLowerStep10Result, result);

            //Update (if necessary) to > if value is different
            if (discountRule.GridLowerStep10Value.HasValue)
            {
                if (discountRule.GridLowerStep10Value != gridLowerStep10Value)
                {
                    discountRule.GridLowerStep10Value = gridLowerStep10Value;
                }
            }
        }

        /// <summary>
        /// Checks one grid step. A negative lower value is reported with status 500 but left
        /// unchanged, while a value above int.MaxValue is silently lowered to that maximum through
        /// the ref parameter. The step result is checked only when present, with its range chosen
        /// by gridDiscountType.
        /// </summary>
        public static void ValidSteps(GridDiscountType gridDiscountType, ref double gridLowerStepValue, double? gridLowerStepResult, ResultService result)
        {
            if (gridLowerStepValue < 0)
            {
                result.AppendLine(STRUtils.Format(SR.DiscountLowerStepNotNegativeValue, gridLowerStepValue));
                result.StatusCode = 500;
            }

            // This is a clamp, not an error: 2147483648 becomes 2147483647 with no message, and
            // the caller then writes the new value back.
            if (gridLowerStepValue > 2147483647)
            {
                gridLowerStepValue = 2147483647;
            }

            // An empty result needs no range check, so the step passes once its lower value has
            // been checked.
            if (gridLowerStepResult == null)
            {
                return;
            }

            switch (gridDiscountType)
            {
                // A new-price result only has to be non-negative; there is no upper bound here,
                // unlike the 999999 cap in ValidateDiscountRuleValue.
                case GridDiscountType.NewPrice:
                    if (gridLowerStepResult < 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.DiscountNewPriceNotNegativeValue, gridLowerStepResult, 0));
                        result.StatusCode = 500;
                    }
                    break;
                // Quantity and Amount grids both hold percentage results, so the range is 0 to 100
                // inclusive: 100 passes and 100.5 fails. Any other grid type falls through the
                // switch unchecked.
                case GridDiscountType.Quantity:
                case GridDiscountType.Amount:
                    if (gridLowerStepResult > 100 || gridLowerStepResult < 0)
                    {
                        result.AppendLine(STRUtils.Format(SR.DiscountPercentageNotValid, gridLowerStepResult, 0, 100));
                        result.StatusCode = 500;
                    }
                    break;
            }
        }
    }
}
