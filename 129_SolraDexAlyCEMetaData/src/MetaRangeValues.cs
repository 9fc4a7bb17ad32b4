/*
 * Describes one coded value of a named range and keeps its RangeName key in step with its
 * MetaRangeValue reference. Setting the reference moves this item between the MetaRangeValues
 * collections of the old and new range and copies RangeName; setting a RangeName the linked range
 * does not have drops the reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.MetaData
{
    public class MetaRangeValues
    {
        private string _rangeName;
    
        /// <summary>
        /// The default description is the RangeCode, not the RangeName.
        /// </summary>
        public string DefaultDescription
        {
            get { return RangeCode; }
        }
    
        public virtual string RangeName
        {
            get { return _rangeName; }
            set
            {
                if (_rangeName != value)
                {
                    // Detaching runs through the MetaRangeValue setter, so this item leaves the
                    // old range's collection before the new name is stored.
                    if (this.MetaRangeValue != null && this.MetaRangeValue.RangeName != value)
                    {
                        this.MetaRangeValue = null;
                    }
                    _rangeName = value;
                }
            }
        }
    
        public virtual string RangeCode { get; set; }
    
        public virtual string RangeValue { get; set; }
    
        public virtual int NumOrder { get; set; }
    
        public virtual bool IsDefault { get; set; }
    
        public virtual bool IsRemoved { get; set; }
    
        public virtual Nullable<long> DescriptionId { get; set; }
    
        public virtual MetaRangeValue MetaRangeValue
        {
            get { return _metaRangeValue; }
            set
            {
                if (_metaRangeValue != value)
                {
                    var previousValue = _metaRangeValue;
                    _metaRangeValue = value;
                    FixupMetaRangeValue(previousValue);
                }
            }
        }
    
        #region Fixup
    
        private MetaRangeValue _metaRangeValue;
    
        /// <summary>
        /// Clearing MetaRangeValue removes this from the old range's collection but leaves
        /// RangeName as it was, so the item still names the range it left.
        /// </summary>
        private void FixupMetaRangeValue(MetaRangeValue previousValue)
        {
            if (previousValue != null && previousValue.MetaRangeValues.Contains(this))
            {
                previousValue.MetaRangeValues.Remove(this);
            }
    
            if (this.MetaRangeValue != null)
            {
                if (!this.MetaRangeValue.MetaRangeValues.Contains(this))
                {
                    this.MetaRangeValue.MetaRangeValues.Add(this);
                }
                if (RangeName != this.MetaRangeValue.RangeName)
                {
                    RangeName = this.MetaRangeValue.RangeName;
                }
            }
        }
    
        #endregion
    
    }
}
