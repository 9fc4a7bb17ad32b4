using System;
using System.Linq;
using System.Linq.Expressions;
using System.Windows;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Core;
using SolraDex.AlyCE.UI.Common.Components.Dialogs;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;


namespace SolraDex.AlyCE.UI.Components
{
	/// <summary>
	/// UI control for business logic 'ArticoloSottocodiciLookup'.
	/// </summary>
	internal class BRIRENEXArticoloSottocodiciLookup : SolraDex.AlyCE.UI.Common.Components.Controls.BaseTMSRuntimeValueLookup
	{
		/// <summary>
		/// Initializes a new <see cref="BRIRENEXArticoloSottocodiciLookup"/> instance.
		/// </summary>
		public BRIRENEXArticoloSottocodiciLookup() : base("SubCodiceArticoloMG")
		{
			// The selected record's "Subcodice" field supplies the value taken from the lookup.
			this.ValueExtractor = new [] { "Subcodice" };
		}

		/// <summary>
		/// Gets or sets the current part value held in the runtime values.
		/// </summary>
		public object CurrentPartValue
		{
			get { return this.GetRuntimeValue<object>("CurrentPartValue"); }
			set { this.SetRuntimeValue("CurrentPartValue", value); }
		}

		/// <summary>
		/// Gets the progressive value held in the runtime values.
		/// </summary>
		public object ProgressivoValue
		{
			get { return this.GetRuntimeValue<object>("ProgressivoValue"); }
		}

		/// <summary>
		/// Gets whether code/description handling of items is enabled.
		/// </summary>
		private bool IsTrattamentoCodDesVoci
		{
			get { return this.GetRuntimeValue<bool>("IsTrattamentoCodDesVoci"); }
		}

		/// <summary>
		/// Determines whether the lookup can be started.
		/// </summary>
		/// <param name="parameters">The lookup parameters.</param>
		/// <returns><code>true</code> if the lookup can be started.</returns>
		protected override bool CanStartLookup(object parameters)
		{
			// The lookup opens only when the base checks pass and the IsTrattamentoCodDesVoci
			// runtime value is true.
			return base.CanStartLookup(parameters) && this.IsTrattamentoCodDesVoci;
		}
		
		/// <summary>
		/// Gets a <see cref="FilterInfo"/> for quick query execution.
		/// </summary>
		/// <returns>A <see cref="FilterInfo"/> instance for query execution.</returns>
		protected internal override SolraDex.AlyCE.UI.Common.Models.FilterInfo GetLookupInfo()
		{
			var lookupInfo = base.GetLookupInfo();
			
			// An explicitly supplied filter takes precedence, so the ProgRMg6f filter built below
			// is not added in that case.
			if (lookupInfo != null) 
			{
				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("Explicit LookupInfo detected: default LookupInfo ignored");
				}
				
				return lookupInfo;
			}
			
			lookupInfo = new SolraDex.AlyCE.UI.Common.Models.FilterInfo();
			
			// Restricts the subcodes to the current progressive number; ProgressivoValue is passed
			// as it stands, including null.
			lookupInfo.Add("ProgRMg6f", this.ProgressivoValue);
			
			return lookupInfo;
		}
		
		/// <summary>
		/// Try to set property value, handling certain properties in a special way.
		/// </summary>
		/// <param name="dp">A <see cref="DependencyProperty"/> to set.</param>
		/// <param name="value">The value to set.</param>
		/// <param name="avoidEqualityCheck">if set to <code>true</code> avoid equality check when changing value.</param>
		protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
		{
			// The base call runs first so that this.Value already holds the new value when it is
			// read below.
			base.TrySetValue(dp, value, avoidEqualityCheck);
			
			if (dp != SolraDex.AlyCE.UI.Common.Components.Controls.BaseValueControl.ValueProperty) { return; }
			
			//
			//ValueProperty is set: update runtime value accordingly
			//
			
			var partValue = this.CurrentPartValue;
			var lookupValue = this.Value;
			
			// Returning when both values already match avoids writing CurrentPartValue again, and
			// so avoids a repeated update.
			if (object.Equals(partValue, lookupValue))
			{
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("BRIRENEXArticoloSottocodiciLookup.TrySetValue(PartValue = Value) => values already in sync: ignoring change");
				}
				
				return;
			}
			
			if (Logger.IsWarnEnabled())
			{
				Logger.Warn("BRIRENEXArticoloSottocodiciLookup.TrySetValue: set BRIRENEXArticolo.PartValue from 'old' PartValue'{0}' to 'new' LookupValue'{1}'",
					partValue,
					lookupValue
				);
			}
			
			// Trailing blanks are removed, so "AB  " becomes "AB". A non-string value becomes an
			// empty string, and null stays null.
			var realValue = lookupValue != null ? ((lookupValue as string) ?? string.Empty).TrimEnd() : null;
			
			this.CurrentPartValue = realValue;
		}
	}
}
