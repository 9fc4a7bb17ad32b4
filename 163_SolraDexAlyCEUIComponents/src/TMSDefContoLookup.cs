/*
 * Provides a lookup control for accounts that works in two modes, chosen each time by the runtime
 * flag "IsMastro". In standard mode it uses the base lookup name and extractor and builds a filter
 * on the account group, plus a begins-with filter on the typed text. In mastro mode it switches to
 * the client/supplier lookup: it swaps the lookup name, the extractor, the DTO and the start
 * parameters, and it rewrites the selected value into a padded code with the mastro prefix. Every
 * setting is read by name from runtime values held by the base class.
 */
using System;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Managers;
using SolraDex.AlyCE.UI.Common.IO.DataSources;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;


namespace SolraDex.AlyCE.UI.Components
{
	public class TMSDefContoLookup : BaseTMSRuntimeValueLookup, IDefContoProvider, IHasFilterInfo
	{
		#region Constants

		internal const string DefContoLookupName = "StandardDefConto";

		#endregion

		#region .ctor

		public TMSDefContoLookup()
			: this(DefContoLookupName)
		{
		}

		public TMSDefContoLookup(string lookupName)
			: base(lookupName ?? DefContoLookupName)
		{
			// The extractor starts as the standard account column; GetValueExtractor replaces it
			// only while in mastro mode.
			ValueExtractor = DefContoValueExtractor;
		}

		#endregion

		#region Standard Lookup implementation

		protected internal override FilterInfo GetLookupInfo()
		{
			// A FilterInfo supplied by the base takes precedence over both the default filter and
			// the mastro case.
			FilterInfo filterInfo = base.GetLookupInfo();
			if (filterInfo != null)
			{
				if (Logger.IsWarnEnabled())
				{
					Logger.Warn("Explicit FilterInfo detected: default FilterInfo ignored");
				}
				return filterInfo;
			}

			if (IsMastro)
			{
				// In mastro mode filterInfo is still null here, so no default filter is applied.
				return filterInfo;
			}

			decimal group = GruppoPianoDeiConti.Gruppo;
			string contoFilter = CurrentPartsLookupValue;

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("Default 'standard' FilterInfo: GRUPPO='{0}',PARTSVALUE='{1}'", group, contoFilter);
			}

			filterInfo = new FilterInfo();
			filterInfo.Add("GruppoCg10", group);
			// If the typed text is null or empty, only the group filter is added.
			if (!string.IsNullOrEmpty(contoFilter))
			{
				filterInfo.Add("Conto", SearchComparer.Begins, contoFilter);
			}

			return filterInfo;
		}

		#endregion

		#region Sobstituted Lookup definition

		internal const string DefCliForLookupName = "ClienteFornitoreMG";

		internal string CliForLookupName
		{
			get
			{
				return DefCliForLookupName;
			}
		}

		#endregion

		#region Standard Lookup methods

		protected internal override string GetLookupName()
		{
			if (!IsMastro)
			{
				string lookupName = base.GetLookupName();
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Using 'standard' LookupName '{0}'", lookupName);
				}
				return lookupName;
			}

			return CliForLookupName;
		}

		protected internal override string[] GetValueExtractor()
		{
			if (!IsMastro)
			{
				return base.GetValueExtractor();
			}

			// The client/supplier lookup returns its code through this single column, which
			// GetActualData then reshapes.
			return new[] { "CG44_CLIFOR" };
		}

		protected internal override object[] GetActualData(object[] data)
		{
			if (!IsMastro)
			{
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("Using 'standard' data '{0}'", string.Join("|", data));
				}
				return data;
			}

			string mastroCliFor;
			if (IsMastroCliente)
			{
				mastroCliFor = CodiceMastroCliente;
			}
			else
			{
				mastroCliFor = CodiceMastroFornitore;
			}

			// If data has more than one element, SingleOrDefault throws; an empty array yields an
			// empty conto.
			string contoValue = (Convert.ToString(data.SingleOrDefault()) ?? string.Empty);
			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("Retrieved 'mastro' data '{0}'", contoValue);
			}

			// Left-pads the conto so that prefix plus conto fill ten characters. For example,
			// prefix "12" and conto "345" give 10-2-3 = 5 fill chars. If the total already exceeds
			// ten, nothing is padded or cut.
			int numEmptyChar = Math.Max(0, 10 - mastroCliFor.Length - contoValue.Length);
			contoValue = string.Join(string.Empty, Enumerable.Repeat(EmptyCharValue, numEmptyChar)) + contoValue;
			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("Filled 'mastro' data '{0}'", contoValue);
			}

			// The mastro code is always chosen by IsMastroCliente; any case that is not a client
			// uses the supplier code.
			string outValue = string.Format("{0}{1}", mastroCliFor, contoValue);
			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("Using 'mastro' data '{0}'", outValue);
			}
			return new[] { outValue };
		}

		private bool IsMastro
		{
			get
			{
				return GetRuntimeValue<bool>("IsMastro");
			}
		}

		private bool IsMastroCliente
		{
			get
			{
				return GetRuntimeValue<bool>("IsMastroCliente");
			}
		}

		public string CodiceMastroCliente
		{
			get
			{
				return GetRuntimeValue<string>("CodiceMastroCliente");
			}
		}

		private bool IsMastroFornitore
		{
			get
			{
				return GetRuntimeValue<bool>("IsMastroFornitore");
			}
		}

		public string CodiceMastroFornitore
		{
			get
			{
				return GetRuntimeValue<string>("CodiceMastroFornitore");
			}
		}

		private string CurrentPartsLookupValue
		{
			get
			{
				return GetRuntimeValue<string>("CurrentPartsLookupValue");
			}
		}

		private char EmptyCharValue
		{
			get
			{
			    return GetRuntimeValue<char>("EmptyCharValue");    
			}
		}

		public bool GestisciCliFor
		{
			get
			{
				return GetRuntimeValue<bool>("GestisciCliFor");
			}
		}

		protected override void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
		{
			base.TrySetValue(dp, value, avoidEqualityCheck);
			// Only changes to Value are mirrored; other properties just use the base behaviour.
			if (dp != ValueProperty)
			{
				return;
			}
			object contoValue = ContoValue;
			object lookupValue = Value;
			// Skipping equal values avoids rewriting ContoValue when it already matches.
			if (Equals(contoValue, lookupValue))
			{
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("TMSDefContoLookup.TrySetValue(ContoValue = Value) => values already in sync: ignoring change");
				}
				return;
			}
			if (Logger.IsWarnEnabled())
			{
				Logger.Warn("TMSDefContoLookup.TrySetValue: set TMSDefConto.Value from 'old' ContoValue'{0}' to 'new' LookupValue'{1}'",
					contoValue,
					lookupValue);
			}
			// Keeps the runtime "ContoValue" in step with the control's Value after every
			// differing set.
			ContoValue = lookupValue;
		}

		private object ContoValue
		{
			get
			{
				return GetRuntimeValue<object>("ContoValue");
			}
			set
			{
				SetRuntimeValue("ContoValue", value);
			}
		}

		protected override StartProgramInfo CreateStartProgramInfo(LookupInfoDTO dto)
		{
			StartProgramInfo outValue =
				base.CreateStartProgramInfo(dto);
			if (!IsMastro)
			{
				return outValue;
			}
			// aggiunta TIPOCF
			int tipocf = IsMastroCliente ? 1 : 0;
			outValue.AddParam("tipocf", Convert.ToString(tipocf));
			return outValue;
		}

		protected override LookupInfoDTO GetDTO()
		{
			return IsMastro
				? new CliForLookupInfoDTO()
				: base.GetDTO();
		}

		#endregion

		#region IDefContoProvider Members

		/// <summary>
		/// Evaluates to the single column name "ContoPdcCG_Conto".
		/// </summary>
		internal static readonly string[] DefContoValueExtractor = new[] { string.Format("{0}_{1}", "ContoPdcCG", "Conto") };

		#endregion
	}
}
