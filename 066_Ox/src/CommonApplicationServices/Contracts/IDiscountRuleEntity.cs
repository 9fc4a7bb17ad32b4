using Ox.InternalConstants.WebServiceCRUD;
using System;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleEntity.
    /// This contract defines IDiscountRuleEntity.
    /// </summary>
    [XmlRootAttribute("DiscountRule")]
    public interface IDiscountRuleEntity : IDiscountRuleIdEntity
    {
        /// <summary>
        /// Gets or sets the Active.
        /// </summary>
        bool? Active { get; set; }

        /// <summary>
        /// Gets or sets the DiscountCoupon value.
        /// Coupon value for the discount.
        /// </summary>
        string DiscountCoupon { get; set; }

        /// <summary>
        /// Gets or sets the discount type.
        /// </summary>
        ProductDiscountType DiscountType { get; set; }

        /// <summary>
        /// Gets or sets the value of the discount. (Discount value that may be a percent, a amount, etc.)
        /// </summary>
        double DiscountValue { get; set; }

        /// <summary>
        /// Gets or sets the discount end date.
        /// </summary>
        DateTime? EndDate { get; set; }

        /// <summary>
        /// Gets or sets the GridDiscountType used for grid discount.
        /// </summary>
        GridDiscountType GridDiscountType { get; set; }
        #region Grid discount properties
        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep1Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step LowerBound of the discount grid.
        /// </summary>
        double? GridLowerStep1Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep2Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 2 of the discount grid.
        /// </summary>
        double? GridLowerStep2Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep3Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 3 of the discount grid.
        /// </summary>
        double? GridLowerStep3Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep4Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 4 of the discount grid.
        /// </summary>
        double? GridLowerStep4Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep5Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 5 of the discount grid.
        /// </summary>
        double? GridLowerStep5Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep6Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 6 of the discount grid.
        /// </summary>
        double? GridLowerStep6Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep7Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 7 of the discount grid.
        /// </summary>
        double? GridLowerStep7Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep8Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 8 of the discount grid.
        /// </summary>
        double? GridLowerStep8Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep9Result { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 9 of the discount grid.
        /// </summary>
        double? GridLowerStep9Value { get; set; }

        /// <summary>
        /// Gets or sets the discount value for the step 10 of the discount grid.
        /// </summary>
        double? GridLowerStep10Value { get; set; }

        /// <summary>
        /// Gets or sets the resulting discoount of the discount grid.
        /// </summary>
        double? GridLowerStep10Result { get; set; }
        #endregion
        /// <summary>
        /// Gets or sets a value specifying if the strike price should be shown or not.
        /// </summary>
        bool? ShowStrikePrice { get; set; }

        /// <summary>
        /// Gets or sets the discount start date.
        /// </summary>
        DateTime? StartDate { get; set; }
        /// <summary>
        /// Gets or sets the original discount amount.
        /// </summary>
        string OriginalDiscount { get; set; }

        /// <summary>
        /// Gets or sets a value specifying if treatement of the discount should stop here.
        /// </summary>
        bool? StopProcessingDiscount { get; set; }
    }
}
