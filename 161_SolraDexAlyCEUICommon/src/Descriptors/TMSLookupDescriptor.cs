/*
 * Creates a lookup control from a lookup name and one or more value extractor names. Each comes
 * from its explicit setting when present, and otherwise from the PropertyDescriptor's EntityName
 * or PropertyName. The fallback is written back into the property, so later calls reuse it, and
 * the extractor text may list several names separated by '|'.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSLookupDescriptor : ValueControlDescriptor, IWithContextMenuDescriptor
    {
        public const char ValueExtractorSeparator = '|';

        public TMSLookupDescriptor(string name) : base(name)
        {
            
        }

        public string LookupName { get; set; }

        public string ValueExtractor { get; set; }

        public TMSContextMenuDescriptor ContextMenu { get; set; }

        public override BaseControl CreateControl()
        {
            // The lookup name is resolved first, so when both settings and the property descriptor
            // are missing, the lookup name error is the one thrown.
            var lookupName = ComputeLookupName();
            var valueExtractor = ComputeValueExtraxtor();

            var ctrl = new TMSLookup(lookupName) {ValueExtractor = valueExtractor};

            return Init(ctrl);
        }

        private string ComputeLookupName()
        {
            if (String.IsNullOrEmpty(LookupName))
            {
                if (PropertyDescriptor == null)
                    throw new ArgumentException(string.Format("LookupName+PropertyDescriptor null per il componente {0}",
                        Name));
                LookupName = PropertyDescriptor.EntityName;
            }
            return LookupName;
        }

        protected virtual string[] ComputeValueExtraxtor()
        {
            if (String.IsNullOrEmpty(ValueExtractor))
            {
                if (PropertyDescriptor == null)
                    throw new ArgumentException(string.Format("ValueExtractor+PropertyDescriptor null per il componente {0}",
                        Name));
                ValueExtractor = PropertyDescriptor.PropertyName;
            }

            // Catches a fallback that produced an empty PropertyName, in which case the lookup
            // gets an empty extractor array.
            if (String.IsNullOrEmpty(ValueExtractor))
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("ValueExtractor not defined for lookup '{0}'", Name);
                return new string[0];
            }

            string[] valueExtractor;
            if (ValueExtractor.IndexOf(ValueExtractorSeparator) > -1)
            {
                // Empty pieces are dropped: "Code||Name|" gives ["Code", "Name"], and "|" alone
                // gives an empty array.
                valueExtractor = ValueExtractor.Split(new[]{ValueExtractorSeparator},
                    StringSplitOptions.RemoveEmptyEntries);
                
                if (Logger.IsInfoEnabled())
                    Logger.Info("Multiple ValueExtractors from '{0}': '{1}'",
                        ValueExtractor,
                        String.Join("<->",valueExtractor));
            }
            else
            {
                valueExtractor = new[] { ValueExtractor };
            }

            return valueExtractor;
        }
    }
}
