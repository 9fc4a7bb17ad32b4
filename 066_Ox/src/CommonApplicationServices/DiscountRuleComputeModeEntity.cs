/*
 * Carries one byte compute mode for a discount rule, serialized under the XML root
 * DiscountRuleComputeMode and linked to DiscountRuleComputeModeValidator through its
 * ServiceValidator attribute.
 */
using System;
using System.Xml.Serialization;

using Ox.CommonApplicationServices.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Handle discount compute mode informations
    /// </summary>
    [Serializable()]
    [XmlRoot("DiscountRuleComputeMode")]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [ServiceValidator(typeof(DiscountRuleComputeModeValidator))]
    public class DiscountRuleComputeModeEntity : BaseEntity, IDiscountRuleComputeModeEntity
    {
        #region PRIVATE MEMBERS
        /// <summary>
        /// Defaults to 0; there is no range check here, so any byte from 0 to 255 is stored
        /// unchanged.
        /// </summary>
        private byte computeMode;
        #endregion
        #region PUBLIC MEMBERS
        /// <summary>
        /// Compute mode
        /// </summary>
        public byte ComputeMode
        {
            get { return this.computeMode; }
            set { this.computeMode = value; }
        }
        #endregion

        #region CONSTRUCTOR
        /// <summary>
        /// The internal constructor leaves the mode at 0.
        /// </summary>
        internal DiscountRuleComputeModeEntity()
        {
        }
        #endregion
    }
}
