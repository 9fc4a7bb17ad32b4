/*
 * Renders a multi-field text input as client render actions and keeps the client and server copies
 * in step. The abstract controller builds an "add" action that carries one JSON object per part:
 * its validate flag, disabled state, placeholder, encoded value and mask, plus either a regex
 * pattern or a character type. Client events are applied back to the BaseMultiTextControl. Value
 * changes and validation responses go out as a single "bulkmodify" execute whose "update" list
 * holds five attribute entries for each part, from a start index to the last part. A small binding
 * config class binds a path to the query provider property, two-way by default.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using MultiTextComponent;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Instrumentation;
using SolraDex.AlyCE.UI;
using SolraDex.AlyCE.UI.Common;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Messages;
using log4net;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.AlyCE.UI.Components
{
	/// <summary>
	/// Component is cast to BaseMultiTextControl throughout, so a subclass must be built with such
	/// a component or each cast throws InvalidCastException.
	/// </summary>
	public abstract class BaseMultiTextController : BaseController, IMultiTextController
	{
		protected override void ReceiveEvent(VBRenderAction vbr)
		{
			if (vbr == null)
			{
				throw new ArgumentNullException("vbr");
			}

			// The base handling runs first, then the multi-text cases; any other event type is
			// ignored here.
			base.ReceiveEvent(vbr);

			BaseMultiTextControl mtComponent = (BaseMultiTextControl)Component;

			switch (vbr.Type)
			{
			case "validationfield":
				int index = Convert.ToInt32(vbr.GetAttribute("index"), CultureInfo.InvariantCulture);
				string value = (string)vbr.GetAttribute("value");
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("validationfield: index='{0}',value='{1}'", index, value);
				}
				mtComponent.UpdatePart(index, value);
				break;

			case "validationall":
				// Each list item is cast to string, so a non-string item throws
				// InvalidCastException; the component merges all entries into one value, which
				// replaces Value as a whole.
				var arr = (IList<object>)vbr.GetAttribute("values");
				var values = arr.Select(o => (string)o).ToArray();
				var computedValue = mtComponent.ComputeValueFromParts(values);
				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("validationall: ComputedValueFromParts='{0}'", computedValue);
				}
				mtComponent.Value = computedValue;
				break;

			case "GotFocus":
				var partIndex = Convert.ToInt32(vbr.GetAttribute("partIndex"));
				mtComponent.OnFocusPart(partIndex);
				break;

			default:
				break;
			}
		}

		protected BaseMultiTextController(BaseComponent component, IMessageBroker broker) : base(component, broker) { }

		protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
		{
			var action = new VBRenderAction(Component.Id.ToString());
			action.Action = "add";
			action.Type = "multitext";
			AddDefaults(action);
			AddMultiTextParts(action);

			// An invalid component adds its encoded error text and an Error flag to the same add
			// action.
			if (!Component.Valid)
			{
				string error = Encode(Component.ValidationError);

				action.SetAttribute("ValidationError", error);
				action.SetAttribute("Error", true);

			}

			yield return action;
		}

		private void AddMultiTextParts(VBRenderAction action)
		{
			if (action == null)
			{
				throw new ArgumentNullException("action");
			}

			var mtComponent = (BaseMultiTextControl)Component;
			action.SetAttribute("Width", mtComponent.LayoutInfo.Size.Width);

			// Fields keeps part order, so array positions match the indexes used by update entries
			// and validation events.
			var jaParts = CreateParts(mtComponent.Parts);
			action.SetAttribute("Fields", jaParts);

			if (mtComponent.InternalTab) {
				action.SetAttribute("InternalTab", true);
			}
		}

		private JArray CreateParts(IList<MultiTextPart> parts)
		{
			if (parts == null)
			{
				throw new ArgumentNullException("parts");
			}

			// The fold collects every part object into one new JArray; an empty part list gives an
			// empty array.
			return parts.
				Select(CreatePart).
				Aggregate(
					new JArray(),
					(JArray arr, JObject item) => {
						arr.Add(item);
						return arr;
					}
				);
		}

		protected override bool CanHandleShortcuts
		{
			get
			{
				return true;
			}
		}

		private JObject CreatePart(MultiTextPart part)
		{
			if (part == null)
			{
				throw new ArgumentNullException("part");
			}

			var jPart = new JObject(
				new JProperty("validate", part.Validate),
				new JProperty("disabled", !part.Enabled),
				new JProperty("placeholder", part.Placeholder),
				new JProperty("value", Encode(part.Value)),
				new JProperty("mask", CreateMask(part))
			);

			// RegExp parts send a pattern instead of a type, and a missing pattern is logged and
			// then throws.
			if (part.Type == MultiTextType.RegExp)
			{
				if (string.IsNullOrEmpty(part.RegExp))
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("specified Type.RegExp but RegExp actually missing");
					}
					throw new ArgumentException("specified Type.RegExp but RegExp actually missing", "part");
				}

				jPart.Add(new JProperty("pattern", part.RegExp));
			}
			else
			{
				string typeString = null;
				switch (part.Type)
				{
				case MultiTextType.Alphabetic:
					typeString = "alphabetic";
					break;

				case MultiTextType.Numeric:
					typeString = "numeric";
					break;

				case MultiTextType.Alphanumeric:
					typeString = "alphanumeric";
					break;

				// Any adds no "type" key at all.
				case MultiTextType.Any:
					break;

				// Any other enum value throws, so adding a MultiTextType member needs a case here.
				default:
					throw new ArgumentOutOfRangeException("part", part.Type, "unmanaged part type");
				}

				if (!string.IsNullOrEmpty(typeString))
				{
					jPart.Add(new JProperty("type", typeString));
				}
			}

			return jPart;
		}

		private static JObject CreateMask(MultiTextPart part)
		{
			if (part == null)
			{
				throw new ArgumentNullException("part");
			}

			var mask = part.Mask;
			// Every part needs a mask; this is also reached from ComputeUpdates, so a null mask
			// fails updates too.
			if (mask == null)
			{
				throw new ArgumentException("mask null", "part");
			}

			var jMask = new JObject(
				new JProperty("maxlength", mask.NumChars)
			);

			// Only alphabetic and alphanumeric parts get a transform, and uppercase wins:
			// UpperCase and LowerCase both true gives "uppercase".
			if (part.Type == MultiTextType.Alphabetic || part.Type == MultiTextType.Alphanumeric)
			{
				if (mask.UpperCase == true)
				{
					jMask.Add(new JProperty("transform", "uppercase"));
				}
				else if (mask.LowerCase == true)
				{
					jMask.Add(new JProperty("transform", "lowercase"));
				}
			}

			return jMask;
		}

		public override void SendProperty(string key, object val)
		{
			if (string.IsNullOrEmpty(key))
			{
				throw new ArgumentNullException("key");
			}

			// The comparison is ordinal and case-sensitive; for "Value", val itself is not sent,
			// and every part is re-sent from index 0 instead.
			if (!string.Equals("Value", key))
			{
				base.SendProperty(key, val);
				return;
			}

			List<IDictionary<string, object>> list;
			bool neededUpdate = ComputeUpdates(0, out list);

			var dict = new Dictionary<string, object>();
			// With no parts, ComputeUpdates returns false and bulkmodify goes out with an empty
			// dictionary.
			if (neededUpdate)
			{
				dict.Add("update", list.ToArray());
			}

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("SendProperty: Value='{0}'", val);
			}
			SendExecute("bulkmodify", dict);
		}

		public virtual void SendValidationResponseCurrentPart(int index, IDictionary<string, object> validationResponse)
		{
			var dict = new Dictionary<string, object>();
			// The response is wrapped in a one-element array under "validatefield".
			dict.Add("validatefield", new IDictionary<string, object>[] { validationResponse });

			List<IDictionary<string, object>> list;
			// Only parts from index onward are refreshed: with index 2 of 4 parts, parts 2 and 3
			// give ten entries.
			bool neededUpdate = ComputeUpdates(index, out list);
			if (neededUpdate)
			{
				dict.Add("update", list.ToArray());
			}

			if (Logger.IsDebugEnabled())
			{
				Logger.Debug("SendValidateCurrentPart: index='{0}'", index);
			}
			SendExecute("bulkmodify", dict);
		}

		protected bool ComputeUpdates(int startingFrom, out List<IDictionary<string, object>> list)
		{
			// The list stays null if startingFrom is at or past the part count, which makes the
			// return value false.
			list = null;
			var mtComponent = (BaseMultiTextControl)Component;

			var parts = mtComponent.Parts;
			var count = parts.Count;
			for (int i = startingFrom; i < count; i++)
			{
				if (list == null)
				{
					list = new List<IDictionary<string, object>>(count);
				}

				var part = parts[i];
				// This lets a subclass adjust the part before its attributes are read.
				BeforeUpdate(part);

				// DISABLED //
				var d0 = new Dictionary<string, object>();
				d0.Add("index", i);
				d0.Add("attribute", "disabled");
				// A part shows as disabled if either the whole control or the part itself is
				// disabled; for example, an enabled control with a disabled part gives true.
				d0.Add("value", !mtComponent.Enabled || !part.Enabled);
				list.Add(d0);
				// VALIDATE //
				var d1 = new Dictionary<string, object>();
				d1.Add("index", i);
				d1.Add("attribute", "validate");
				d1.Add("value", part.Validate);
				list.Add(d1);
				// MASK //
				var d2 = new Dictionary<string, object>();
				d2.Add("index", i);
				d2.Add("attribute", "mask");
				d2.Add("value", CreateMask(part));
				list.Add(d2);
				// VALUE //
				var d3 = new Dictionary<string, object>();
				d3.Add("index", i);
				d3.Add("attribute", "value");
				d3.Add("value", Encode(part.Value));
				list.Add(d3);
				// PLACEHOLDER //
				var d4 = new Dictionary<string, object>();
				d4.Add("index", i);
				d4.Add("attribute", "placeholder");
				d4.Add("value", Encode(part.Placeholder));
				list.Add(d4);
			}

			return list != null;
		}

		/// <summary>
		/// This is an override point called once per part inside ComputeUpdates; the default leaves
		/// the part unchanged.
		/// </summary>
		protected virtual void BeforeUpdate(MultiTextPart part)
		{
			//do nothing
		}
	}

	public class QueryProviderPropertyBindingConfig : UI.Common.Binders.Configs.BasePropertyBindingConfig
	{
		/// <summary>
		/// This overload uses BindingMode.TwoWay when no mode is given.
		/// </summary>
		public QueryProviderPropertyBindingConfig(string bindingPath) : this(bindingPath, System.Windows.Data.BindingMode.TwoWay) { }
		public QueryProviderPropertyBindingConfig(string bindingPath, System.Windows.Data.BindingMode bindingMode) : base(TMSEnhQuery.QueryProviderProperty, bindingPath, bindingMode) { }
	}
}
