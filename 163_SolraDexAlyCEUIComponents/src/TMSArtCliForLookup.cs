using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Diagnostics;
using SolraDex.AlyCE.UI.Common.IO;
using SolraDex.AlyCE.UI.Common.IO.Readers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Hidden lookup that selects a customer/supplier article and writes the chosen article and
    /// variant codes back to the owner.
    /// </summary>
    public class TMSArtCliForLookup : BaseTMSRuntimeValueLookup
    {
        private const string ArtCliForLookupName = "ClienteFornitoreArticolo";

        internal const string ArtCliForPropertyName = "Artclifor";
        internal const string TipoCFPropertyName = "TipocfCg44";

        private bool _isExecuting;

        /// <summary>
        /// Extracted columns are article code then option; TrySetValue reads them by this index.
        /// </summary>
        private static readonly string[] ArtCliForLookupValueExtractor = new string[]
        {
            string.Format("{0}_{1}", ArtCliForLookupName, "CodArtMg66"),
            string.Format("{0}_{1}", ArtCliForLookupName, "OpzioneMg5e"),
        };

        public TMSArtCliForLookup() : base(ArtCliForLookupName)
        {
            ValueExtractor = ArtCliForLookupValueExtractor;
            ItemVisible = false;
        }

        public object CurrentPartsValue 
        { 
            get 
            { 
                return GetRuntimeValue<object>(); 
            }
        }

        public int TipoCF 
        { 
            get 
            { 
                return GetRuntimeValue<int>(); 
            }
        }

        public string CodiceArticolo
        {
            get
            {
                return GetRuntimeValue<string>();
            }
            set
            {
                SetRuntimeValue(value);
            }
        }

        public string CodiceVariante
        {
            get
            {
                return GetRuntimeValue<string>();
            }
        }

        private TResult GetRuntimeValue<TResult>([System.Runtime.CompilerServices.CallerMemberName] string identifier = null)
        {
            return base.GetRuntimeValue<TResult>(identifier);
        }

        /// <summary>
        /// Sets the runtime value named after the calling property.
        /// </summary>
        private void SetRuntimeValue(object value, [System.Runtime.CompilerServices.CallerMemberName] string identifier = null)
        {
            base.SetRuntimeValue(identifier, value);
        }

        protected internal override FilterInfo GetLookupInfo()
        {
            // An explicit lookup info wins over the one built from the current values.
            FilterInfo lookupInfo = base.GetLookupInfo();
            if (lookupInfo != null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Explicit LookupInfo detected: default LookupInfo ignored");
                }
                return lookupInfo;
            }

            lookupInfo = new FilterInfo();
            lookupInfo.Add(ArtCliForPropertyName, CurrentPartsValue);

            // A negative customer/supplier type adds no type filter.
            if (TipoCF >= 0)
            {
                lookupInfo.Add(TipoCFPropertyName, TipoCF);
            }
            
            return lookupInfo;
        }

        protected override bool CanStartLookup(object parameters)
        {
            // Blocks a new lookup while one started by Exec is still waiting for its value.
            return base.CanStartLookup(parameters) && (!_isExecuting);
        }

        public override void Exec()
        {
            base.Exec();
            _isExecuting = true;
        }

        protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            base.TrySetValue(dp, value, avoidEqualityCheck);
            if (dp != ValueProperty)
            {
                return;
            }

            // A null value acts as two null codes, so clearing compares against null article and
            // variant.
            string[] values = (string [])value;
            if (values == null)
            {
                values = new string[2];
            }

            // Each value change toggles the flag, so the value set after Exec ends the executing
            // state.
            _isExecuting = !_isExecuting;

            object currentPartValue = CodiceArticolo;
            object lookupArticoloValue = values[0];
            object currentVariantValue = CodiceVariante;
            object lookupVarianteValue = values[1];
            // Nothing is written when article and variant already match, avoiding a loop of
            // updates.
            if (object.Equals(currentPartValue, lookupArticoloValue) &&
                object.Equals(currentVariantValue, lookupVarianteValue))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("TMSArtCliForLookup.TrySetValue(PartValue = Value) => values already in sync: ignoring change");
                }
                return;
            }
            
            if (Logger.IsWarnEnabled())
            {
                Logger.Warn("TMSArtCliForLookup.TrySetValue: set TMSArticolo.ArticoloValue from 'old' PartValue'{0}' to 'new' LookupValue'{1}'  and TMSArticolo.VarianteValue from 'old' PartValue {2} to 'new' LookupValue {3}",
                    currentPartValue, lookupArticoloValue, currentVariantValue, lookupVarianteValue);
            }

            // The variant is set before the article so it is in place when the article change is
            // handled.
            TmpCodiceVariante = (string)lookupVarianteValue;
            // Trailing padding is trimmed from the article code; a null lookup value stays null.
            CodiceArticolo = lookupArticoloValue != null ? ((lookupArticoloValue as string) ?? string.Empty).TrimEnd() : null;
        }

        public string TmpCodiceVariante
        {
            set
            {
                SetRuntimeValue(value);
            }
        }
    }
}
