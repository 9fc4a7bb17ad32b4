using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Exceptions;
using Ox.Framework.Sys.Extensions;
using Ox.InternalConstants.WebServiceCRUD;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Discount Rule Detailed informations
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRule")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleLinkToProductPriceValidator))]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class DiscountRuleEntity : DiscountRuleIdEntity, IDiscountRuleEntity
    {
        /// <summary>
        /// One grid step pairs a threshold Value with a Result; both are nullable so that an unused
        /// step can stay empty.
        /// </summary>
        private struct DiscountGrid
        {
            /// <summary>
            /// Because DiscountGrid is a struct, the array element is changed in place through the
            /// index; a copied element would not be updated.
            /// </summary>
            public double? Value { get; set; }
            public double? Result { get; set; }
        }

        #region PRIVATE MEMBERS
        private string discountCoupon;
        private DateTime? startDate;
        private DateTime? endDate;
        /// <summary>
        /// DiscountValue is a non-nullable double, so an unset rule reads 0.
        /// </summary>
        private double discountValue;
        private ProductDiscountType discountType;
        private bool? showStrikePrice;
        private bool? active;
        private GridDiscountType gridDiscountType;
        private bool? stopProcessingDiscount;
        private string originalDiscount;
        /// <summary>
        /// There are always ten steps, allocated with the entity. Each element starts with both
        /// Value and Result null.
        /// </summary>
        private DiscountGrid[] _gridLowerStep = new DiscountGrid[10];
        #endregion
        #region CONSTRUCTOR
        internal DiscountRuleEntity()
        {
        }
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Denotes whether additional discounts may be applied in the cart context.
        /// </summary>
        public bool? StopProcessingDiscount
        {
            get { return this.stopProcessingDiscount; }
            set { this.stopProcessingDiscount = value; }
        }
        /// <summary>
        /// Start date of the promotion
        /// </summary>
        public DateTime? StartDate
        {
            get { return startDate; }
            set { startDate = value; }
        }
        /// <summary>
        /// End date of the promotion
        /// </summary>
        public DateTime? EndDate
        {
            get { return endDate; }
            set { endDate = value; }
        }
        public bool? ShowStrikePrice
        {
            get { return this.showStrikePrice; }
            set { this.showStrikePrice = value; }
        }
        public bool? Active
        {
            get { return this.active; }
            set { this.active = value; }
        }
        /// <summary>
        /// Promotion type
        /// </summary>
        [IgnoreServicePropertyInfos()]
        public ProductDiscountType DiscountType
        {
            get { return this.discountType; }
            set { this.discountType = value; }
        }
        /// <summary>
        /// Discount value. If DiscountType is:
        /// </summary>
        /// <example>- Percentage: value is a % (ex 10%),
        /// - Value: The value of the discount,
        /// - SalePrice: The price at which you want to sell your product
        /// - PromoPack: the value is initialized to 0</example>
        public double DiscountValue
        {
            // How this number is read depends on DiscountType: for example, 10 means 10% for
            // Percentage, but a sale price of 10 for SalePrice.
            get { return this.discountValue; }
            set { this.discountValue = value; }
        }
        /// <summary>
        /// Coupon for the discount rule
        /// </summary>
        public string DiscountCoupon
        {
            get { return this.discountCoupon; }
            set { this.discountCoupon = value; }
        }
        /// <summary>
        /// GridDiscount type
        /// </summary>
        [IgnoreServicePropertyInfos()]
        public GridDiscountType GridDiscountType
        {
            // Selects how the ten grid steps below are to be read.
            get { return this.gridDiscountType; }
            set { this.gridDiscountType = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step1 value.
        /// </summary>
        /// <value>The grid lower step1 value.</value>
        public double? GridLowerStep1Value
        {
            // Step 1 is stored at index 0. Step N always maps to array slot N-1.
            get { return this._gridLowerStep[0].Value; }
            // This changes the array element in place, which works because the array holds the
            // struct values directly.
            set { this._gridLowerStep[0].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step1 result.
        /// </summary>
        /// <value>The grid lower step1 result.</value>
        public double? GridLowerStep1Result
        {
            get { return this._gridLowerStep[0].Result; }
            set { this._gridLowerStep[0].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step2 value.
        /// </summary>
        /// <value>The grid lower step2 value.</value>
        public double? GridLowerStep2Value
        {
            get { return this._gridLowerStep[1].Value; }
            set { this._gridLowerStep[1].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step2 result.
        /// </summary>
        /// <value>The grid lower step2 result.</value>
        public double? GridLowerStep2Result
        {
            get { return this._gridLowerStep[1].Result; }
            set { this._gridLowerStep[1].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step3 value.
        /// </summary>
        /// <value>The grid lower step3 value.</value>
        public double? GridLowerStep3Value
        {
            get { return this._gridLowerStep[2].Value; }
            set { this._gridLowerStep[2].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step3 result.
        /// </summary>
        /// <value>The grid lower step3 result.</value>
        public double? GridLowerStep3Result
        {
            get { return this._gridLowerStep[2].Result; }
            set { this._gridLowerStep[2].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step4 value.
        /// </summary>
        /// <value>The grid lower step4 value.</value>
        public double? GridLowerStep4Value
        {
            get { return this._gridLowerStep[3].Value; }
            set { this._gridLowerStep[3].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step4 result.
        /// </summary>
        /// <value>The grid lower step4 result.</value>
        public double? GridLowerStep4Result
        {
            get { return this._gridLowerStep[3].Result; }
            set { this._gridLowerStep[3].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step5 value.
        /// </summary>
        /// <value>The grid lower step5 value.</value>
        public double? GridLowerStep5Value
        {
            get { return this._gridLowerStep[4].Value; }
            set { this._gridLowerStep[4].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step5 result.
        /// </summary>
        /// <value>The grid lower step5 result.</value>
        public double? GridLowerStep5Result
        {
            get { return this._gridLowerStep[4].Result; }
            set { this._gridLowerStep[4].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step6 value.
        /// </summary>
        /// <value>The grid lower step6 value.</value>
        public double? GridLowerStep6Value
        {
            get { return this._gridLowerStep[5].Value; }
            set { this._gridLowerStep[5].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step6 result.
        /// </summary>
        /// <value>The grid lower step6 result.</value>
        public double? GridLowerStep6Result
        {
            get { return this._gridLowerStep[5].Result; }
            set { this._gridLowerStep[5].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step7 value.
        /// </summary>
        /// <value>The grid lower step7 value.</value>
        public double? GridLowerStep7Value
        {
            get { return this._gridLowerStep[6].Value; }
            set { this._gridLowerStep[6].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step7 result.
        /// </summary>
        /// <value>The grid lower step7 result.</value>
        public double? GridLowerStep7Result
        {
            get { return this._gridLowerStep[6].Result; }
            set { this._gridLowerStep[6].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step8 value.
        /// </summary>
        /// <value>The grid lower step8 value.</value>
        public double? GridLowerStep8Value
        {
            get { return this._gridLowerStep[7].Value; }
            set { this._gridLowerStep[7].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step8 result.
        /// </summary>
        /// <value>The grid lower step8 result.</value>
        public double? GridLowerStep8Result
        {
            get { return this._gridLowerStep[7].Result; }
            set { this._gridLowerStep[7].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step9 value.
        /// </summary>
        /// <value>The grid lower step9 value.</value>
        public double? GridLowerStep9Value
        {
            get { return this._gridLowerStep[8].Value; }
            set { this._gridLowerStep[8].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step9 result.
        /// </summary>
        /// <value>The grid lower step9 result.</value>
        public double? GridLowerStep9Result
        {
            get { return this._gridLowerStep[8].Result; }
            set { this._gridLowerStep[8].Result = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step10 value.
        /// </summary>
        /// <value>The grid lower step10 value.</value>
        public double? GridLowerStep10Value
        {
            get { return this._gridLowerStep[9].Value; }
            set { this._gridLowerStep[9].Value = value; }
        }
        /// <summary>
        /// Returns or sets the grid lower step10 result.
        /// </summary>
        /// <value>The grid lower step10 result.</value>
        public double? GridLowerStep10Result
        {
            get { return this._gridLowerStep[9].Result; }
            set { this._gridLowerStep[9].Result = value; }
        }
        /// <summary>
        /// Original discount value
        /// </summary>
        public string OriginalDiscount
        {
            // Kept as a string, separate from the numeric DiscountValue.
            get { return this.originalDiscount; }
            set { this.originalDiscount = value; }
        }
        #endregion

        #region SetLowerStep function
        /// <summary>
        /// Set a grid step.
        /// </summary>
        /// <param name="index">The step index.</param>
        /// <param name="value">Value of the step.</param>
        /// <param name="result">The result.</param>
        public void SetLowerStep(int index, double? value, double? result)
        {
            // The index is 1-based, matching the GridLowerStepN properties: index 3 writes slot 2.
            // Index 0 or above 10 throws IndexOutOfRangeException. The whole step is replaced, so
            // passing null clears that side.
            this._gridLowerStep[index - 1] = new DiscountGrid() { Value = value, Result = result };
        }
        #endregion
    }
}
