/*
 * Lookup paired with BRIRENEXContoCoin. It reads the group code, search filters and typed prefix
 * from the control through runtime value requests keyed by BRIRENEXContoCoin.Identifiers, and
 * writes its selected value back as ContoValue. Unless an explicit FilterInfo is given, its filter
 * limits results to that group, to the allowed account types and to codes starting with the typed
 * prefix.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System;
    using System.Linq;
    using System.Windows;
    using SolraDex.AlyCE.Common;
    using UI.Common.Components.Controls;
    using UI.Common.Models;

    public class BRIRENEXContoCoinLookup : BaseBRIRENEXRuntimeValueLookup, IContoCoinProvider, IHasFilterInfo
    {
        internal const string ContoCoinLookupName = "StandardContoAnalitico"; 

        public BRIRENEXContoCoinLookup() : this(ContoCoinLookupName)
        {
        }

        /// <summary>
        /// A null name falls back to the default lookup name. ValueExtractor names the single field
        /// "ContoAnaliticoCI_Conto", built from the descriptor constants.
        /// </summary>
        public BRIRENEXContoCoinLookup(string lookupName) : base(lookupName?? ContoCoinLookupName)
        {
            this.ValueExtractor = ContoCoinValueExtractor;
        }

        /// <summary>
        /// An explicit FilterInfo from the base takes precedence and replaces the whole default
        /// filter built below.
        /// </summary>
        protected internal override FilterInfo GetLookupInfo()
        {
            FilterInfo filterInfo = base.GetLookupInfo();
            if (filterInfo != null)
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("Explicit FilterInfo detected: default FilterInfo ignored");
                return filterInfo; 
            }

            filterInfo = new FilterInfo();
            filterInfo.Add("CodicePc01", this.CodicePdc);
            if (this.SearchFilters != null)
                filterInfo.Add(this.SearchFilters);
            // The prefix condition is added only when some part of the code has been typed; an
            // empty prefix leaves Conto unrestricted.
            string currentPartsLookupValue = this.CurrentPartsLookupValue;
            if (!string.IsNullOrEmpty(currentPartsLookupValue))
                filterInfo.Add("Conto", SearchComparer.StartsWith, currentPartsLookupValue);

            return filterInfo;
        }

        /// <summary>
        /// After any set, a change of Value is copied to the control's ContoValue. The copy is
        /// skipped when the two values already match, avoiding a redundant write back.
        /// </summary>
        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            base.TrySetValue(dp, value, avoidEqualityCheck);

            if (dp != BaseValueControl.ValueProperty)
            {
                return;
            }

            object contoValue = this.ContoValue;
            object lookupValue = this.Value;
            if (object.Equals(contoValue, lookupValue))
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("BRIRENEXContoCoinLookup.TrySetValue(ContoValue = Value) => values already in sync: ignoring change");
                return;
            }

            if (Logger.IsWarnEnabled()) Logger.Warn("BRIRENEXContoCoinLookup.TrySetValue: set BRIRENEXDefConto.Value from 'old' ContoValue'{0}' to 'new' LookupValue'{1}'", contoValue, lookupValue);
            this.ContoValue = lookupValue;
        }

        internal static readonly string[] ContoCoinValueExtractor = new string[] {
            $"{BRIRENEXContoCoinDescriptor.ContoEntityRootName}_{BRIRENEXContoCoinDescriptor.ContoPropertyName}",
        };

        #region RuntimeValues
        /// <summary>
        /// Each access raises a runtime value request to the subscribed control, whose handler
        /// answers ContoValue by reading or setting its Value.
        /// </summary>
        private object ContoValue
        {
            get { return this.GetRuntimeValue<object>(BRIRENEXContoCoin.Identifiers.ContoValue); }
            set { this.SetRuntimeValue(BRIRENEXContoCoin.Identifiers.ContoValue, value); }
        }

        /// <summary>
        /// Read-only here: only the control's handler supplies CodicePdc, SearchFilters and the
        /// prefix, and an unknown key is answered with Cancel.
        /// </summary>
        public decimal CodicePdc
        {
            get { return this.GetRuntimeValue<decimal>(BRIRENEXContoCoin.Identifiers.CodicePdc); }
        }

        public SearchNode SearchFilters
        {
            get {
                return this.GetRuntimeValue<SearchNode>(BRIRENEXContoCoin.Identifiers.SearchFilters);
            }
        }

        private string CurrentPartsLookupValue
        {
            get { return this.GetRuntimeValue<string>(BRIRENEXContoCoin.Identifiers.CurrentPartsLookupValue); }
        }
        #endregion
    }
}
