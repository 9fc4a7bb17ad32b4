/*
 * Keeps one optional text for each allowed DescriptionType in a dictionary whose keys, fixed at
 * construction, decide which types are valid. Create with no arguments allows every enum value,
 * while the array overload allows only the listed ones. Setting an unlisted type is silently
 * ignored, whereas reading one throws ArgumentException.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.Presentation
{
    public class DescriptiveBehaviour
    {
        protected Dictionary<DescriptionType, string> Descriptions { get; set; }

        protected IEnumerable<DescriptionType> AvailableDescriptionTypes 
        {
            get { return Descriptions.Keys; }
        }

        protected DescriptiveBehaviour(IEnumerable<DescriptionType> available)
        {
            InitializeDescriptions(available);
        }

        public static DescriptiveBehaviour Create(DescriptionType[] available)
        {
            return new DescriptiveBehaviour(available.AsEnumerable());
        }

        public static DescriptiveBehaviour Create()
        {
            // Enum.GetValues yields every declared DescriptionType value, so each one starts as a
            // key mapped to null.
            return new DescriptiveBehaviour(Enum.GetValues(typeof(DescriptionType)).Cast<DescriptionType>());
        }

        #region initialization

        protected virtual void InitializeDescriptions(IEnumerable<DescriptionType> available)
        {
            Descriptions = new Dictionary<DescriptionType, string>();

            foreach (var d in available)
            {
                // Indexer assignment instead of Add, so a type repeated in the input overwrites
                // the entry instead of throwing.
                Descriptions[d] = null;
            }
        }

        #endregion

        #region methods

        /// <summary>
        /// Sets a new Content as description, if it's allowed, and returns whether it has been changed
        /// </summary>
        public bool SetDescription(DescriptionType descriptionType, string content)
        {
            // Returns false both for a type that is not allowed and for content equal to the
            // stored text; string.Equals treats two nulls as equal, so setting null on a fresh
            // entry reports no change.
            if (AvailableDescriptionTypes.Contains(descriptionType) &&
                string.Equals(Descriptions[descriptionType], content) == false)
            {
                Descriptions[descriptionType] = content;

                return true;
            }

            return false;
        }

        /// <summary>
        /// Gets the description if it exists, otherwise if the description cannot be retrived 
        /// the fallback is used
        /// </summary>
        public string GetDescription(DescriptionType descriptionType, string fallbackDescription)
        {
            AssertDescriptionTypeIsValid(descriptionType);
            
            // Null and the empty string both count as missing, so an entry set to "" also yields
            // the fallback.
            return  string.IsNullOrEmpty(Descriptions[descriptionType]) ? fallbackDescription : Descriptions[descriptionType];
        }

        public string GetDescription(DescriptionType descriptionType)
        {
            AssertDescriptionTypeIsValid(descriptionType);

            return Descriptions[descriptionType];
        }

        protected virtual void AssertDescriptionTypeIsValid(DescriptionType descriptionType)
        {
            if (AvailableDescriptionTypes.Contains(descriptionType) == false)
            {
                throw new ArgumentException("Invalid description type. It's not available");
            }
        }

        #endregion
    }
}
