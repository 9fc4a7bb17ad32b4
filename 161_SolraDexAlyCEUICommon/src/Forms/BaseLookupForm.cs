/*
 * Base for lookup forms. The toolbar starts switched off, and the view model is initialized only
 * after the base pre-open checks pass. Derived forms can read a typed lookup descriptor from the
 * caller's arguments, taken from the text under a "json" or "xml" key. Any failure while reading
 * it is logged as fatal and then rethrown.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Forms
{
	using Components;

	public abstract class BaseLookupForm : BaseForm
	{
		protected BaseLookupForm()
		{
			#region pre-condition

			ToolbarEnabled = false;

			#endregion
		}

		public override bool PreOpen()
		{
			if (!base.PreOpen())
				return false;

			// DataContext must already be a BaseLookupFormViewModel; otherwise the cast throws.
			var vm = (BaseLookupFormViewModel)DataContext;
			vm.Initialize();
			return true;
		}

		protected T TryGetLookupInfoFromArgs<T>(SerializationType serializationType)
		{
			return TryGetLookupInfoFromArgs<T>(CallerInfo, serializationType);
		}

		private static T TryGetLookupInfoFromArgs<T>(
			ICallerInfo callerInfo,
			SerializationType serializationType)
		{
			if (callerInfo == null)
				throw new ArgumentNullException("callerInfo");

			var useJson = serializationType == SerializationType.Json;

			#region is-valid

			try
			{
				var args = callerInfo.Args;
				// The serialization type picks both the argument key and the deserializer; any
				// value other than Json means XML.
				var key = useJson ? "json" : "xml";
				if (!args.ContainsKey(key))
					throw new ArgumentException(string.Format("expected an IDictionary with a '{0}' key as argument", key));

				var info = args[key];
				if (info == null)
					throw new ArgumentException(string.Format("expected a '{0}' string as argument, but was null", key));

				T lookupInfo;
				if (useJson)
					lookupInfo = Utils.FromJSON<T>(info);
				else
					lookupInfo = Utils.FromXML<T>(info);

				if (lookupInfo == null)
					throw new ArgumentException(string.Format("deserialized a null '{0}' object: invalid data '{1}'", typeof(T).Name, info));

				// now we know that lookupInfo is valid
				return lookupInfo;
			}
			catch (Exception x)
			{
				// The ArgumentExceptions thrown above also land here, so every failure is logged
				// before the rethrow keeps the original stack.
				Logger.Fatal(x.Message);
				throw;
			}
			#endregion
		}

	}
}
