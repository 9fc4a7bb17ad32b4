/*
 * UI helpers shared by forms and controls. They walk the component tree to find a component's
 * form, calling form or view model, and flatten a container's controls. They also read a single
 * string from a program-info response, send WPF binding traces to the logger, and turn captions
 * and modifiers into keys. Upward walks go through each component's Host, resolving its Parent id
 * with TryGetComponent until a form is found or the lookup fails. The static Logger is shared by
 * all helpers and by the nested trace listeners.
 */
namespace SolraDex.AlyCE.UI.Common.Helpers
{
	using System;
	using System.Collections.Generic;
	using System.Diagnostics;
	using System.Globalization;
	using System.Web;
	using System.Linq;
	using System.Windows.Input;
	using SolraDex.AlyCE.IO;
	using SolraDex.AlyCE.MetaData;
	using SolraDex.AlyCE.UI.Common.Components;
	using SolraDex.AlyCE.UI.Common.Components.Controls;
	using SolraDex.AlyCE.UI.Common.Models;
	using SolraDex.AlyCE.UI.Common.ViewModels;

	public static class UI
	{
		/// <summary>
		/// Bit values that match the mask built by ToRvbModifier.
		/// </summary>
		[Flags]
		private enum Modifier
		{
			None = 0,
			Shift = 1,
			Ctrl = 2,
			Alt = 4
		}

		private static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

		/// <summary>
		/// At most one of Info or InfoProvider may be set. If neither is set the result is null,
		/// and if both are set it throws. A fixed Info is returned as is; the provider delegate is
		/// called only when Info is absent, once per call.
		/// </summary>
		internal static FilterInfo TryExtractFilterInfo(this IHasFilterInfo filterInfo)
		{
			if (filterInfo == null)
				throw new ArgumentNullException("filterInfo");

			var fi = filterInfo.Info;
			var provider = filterInfo.InfoProvider;
			if (fi == null && provider == null)
				return null;

			if (fi != null && provider != null)
				throw new ArgumentException("both 'Info' and 'InfoProvider' are not null!");

			if (fi != null)
			{
				if (Logger.IsDebugEnabled())
					Logger.Debug("using 'IHasFilterInfo.Info': {0}", fi);

				return fi;
			}

			fi = provider();
			if (Logger.IsDebugEnabled())
				Logger.Debug("using 'IHasFilterInfo.InfoProvider' data: {0}", fi);
			return fi;
		}

		/// <summary>
		/// Returns a new list in depth-first pre-order: the container itself comes first, then each
		/// child followed by its own descendants.
		/// </summary>
		public static IEnumerable<BaseComponent> AllControls(this BaseContainerControl container)
		{
			var collector = new List<BaseComponent>();
			CollectAllControls(container, collector);
			return collector;
		}

		/// <summary>
		/// Only components that implement IControlEnumerable are descended into; all others are
		/// added as leaves.
		/// </summary>
		private static void CollectAllControls(BaseComponent component, ICollection<BaseComponent> collector)
		{
			collector.Add(component);
			var container = component as IControlEnumerable;
			if (container == null)
				return;

			foreach (var control in container.GetControls())
				CollectAllControls(control, collector);
		}

        /// <summary>
        /// Finds the id of the form that owns root, which must be active. A form with no parent
        /// (Guid.Empty) is its own caller; otherwise the walk climbs through parents until one is a
        /// BaseForm.
        /// </summary>
        internal static Guid GetCallerId(this BaseComponent root)
        {
            #region code-contracts

            if (root == null)
                throw new ArgumentNullException("root");

            if (!root.IsActive)
                throw new ArgumentException("component should be activated", "root");

            #endregion

            var form = root as BaseForm;
            if (form != null)
            {
                #region code-contracts

                // who calls me?
                if (Equals(Guid.Empty, form.Parent))
                    // I have no parent?!
                    return form.Id;

                if (Logger.IsWarnEnabled())
                    Logger.Warn("detected form inside a formcontainer: searching for actual container");

                #endregion
            }

            do
            {
                BaseComponent parent;
                // A parent id that the host cannot resolve ends the climb early.
                if (!root.Host.TryGetComponent(root.Parent, out parent))
                    break;

                form = parent as BaseForm;
                root = parent;
            } while (form == null);

            return form.Id;
        }

		/// <summary>
		/// Provides the form associated with the given root, if any.
		/// </summary>
		/// <param name="root"></param>
		/// <param name="onlyIfActiveComponent"></param>
		/// <returns></returns>
		/// <exception cref="ArgumentNullException"></exception>
		public static BaseForm TryGetForm(BaseComponent root, bool onlyIfActiveComponent)
		{
			#region code-contracts

			if (root == null)
				throw new ArgumentNullException("root");

			// An inactive root gives null only when the caller asked for active components;
			// otherwise the search runs anyway.
			if (!root.IsActive && onlyIfActiveComponent)
				return null;

			#endregion

			var ret = root as BaseForm;
			if (ret != null)
				// aka: is the form, itself.
				return ret;

			bool searching;
			do
			{
				BaseComponent parent;
				if (root.Host.TryGetComponent(root.Parent, out parent))
				{
					// Only a parent that implements IFormContainer can end the search. Its wrapped
					// Form is preferred; if it wraps none, the container itself is used when it is
					// also a BaseForm.
					var container = parent as IFormContainer;
					if (container != null)
					{
						if (container.Form != null)
						{
							if (Logger.IsDebugEnabled())
								Logger.Debug("detected form inside a formcontainer: returning wrapped form");

							ret = container.Form;
						}
						else
						{
							ret = parent as BaseForm;
						}
					}

					// The search climbs one level per pass. It stops at the first form found, or
					// returns null when a parent id cannot be resolved.
					searching = ret == null;
				}
				else
				{
					searching = false;
				}

				root = parent;
			} while (searching);

			return ret;
		}

		public static BaseViewModel TryGetViewModel(BaseComponent root)
		{
			#region code-contracts

			if (root == null)
				throw new ArgumentNullException("root");

			#endregion

			// Looks only from active components, so an inactive root gives null, as does a form
			// whose DataContext is not a BaseViewModel.
			var form = root.TryGetForm(true);
			return form == null ?
				null : (form.DataContext as BaseViewModel);
		}

		[Obsolete("da eliminare dopo che saranno state revisionate le gestioni collegate")]
		public static bool TryGetDataFromResponse(
			this BaseViewModel viewModel,
			SolraDex.AlyCE.UI.Common.Messages.ProgramInfoResponse response,
			out string data)
		{
			#region code-contracts

			if (viewModel == null)
				throw new ArgumentNullException("viewModel");

			if (response == null)
				throw new ArgumentNullException("response");

			#endregion

			// A nonzero LastError.Number means failure: the description goes to the view model's
			// message box and data is null.
			var error = response.LastError;
			if (error.Number != 0)
			{
				var description = error.Description;
				if (Logger.IsWarnEnabled())
					Logger.Warn("UI.TryGetDataFromResponse: error detected => '{0}'", description);

				viewModel.MessageBox(new Exception(description));
				data = null;
				return false;
			}

			// RetVal carries a JSON string array, and success needs exactly one non-empty element.
			// For example, ["ABC"] gives "ABC" and true, while [] or [""] gives false.
			var values = Utils.FromJSON<string[]>(response.RetVal);
			data = values.SingleOrDefault();
			if (!string.IsNullOrEmpty(data))
				// exiting with 'success'
				return true;

			if (Logger.IsDebugEnabled())
				Logger.Debug("UI.TryGetDataFromResponse: empty response detected");

			return false;
		}

		[Obsolete("da eliminare dopo che saranno state revisionate le gestioni collegate")]
		public static bool TryGetDataFromResponse(
			this BaseControl control,
			SolraDex.AlyCE.UI.Common.Messages.ProgramInfoResponse response,
			out string data)
		{
			if (control == null)
				throw new ArgumentNullException("control");

			if (response == null)
				throw new ArgumentNullException("response");

			var error = response.LastError;
			if (error.Number != 0)
			{
				var description = error.Description;
				if (Logger.IsWarnEnabled())
					Logger.Warn("UI.TryGetDataFromResponse: error detected => '{0}'", description);

				// On error, the control is flagged invalid with the description as its validation
				// text. A critical message box is shown only if an active form is found, and its
				// callback ignores the result.
				control.Valid = false;
				control.ValidationError = description;
				var f = control.TryGetForm(true);
				if (f != null)
				{
					string message = SolraDex.AlyCE.Services.FrameworkServices.MessageComposer.GetDescriptionFromCode((long)Messages.MessageCodesUI.Error);
					f.ShowMessageBox(message, description, Components.Controls.TMSMessageBox.Style.Critical, o => { });
				}

				data = null;
				return false;
			}

			var values = Utils.FromJSON<string[]>(response.RetVal);
			// As in the view-model overload, SingleOrDefault throws only on more than one element.
			data = values.SingleOrDefault();
			if (!string.IsNullOrEmpty(data))
				// exiting with 'success'
				return true;

			if (Logger.IsDebugEnabled())
				Logger.Debug("UI.TryGetDataFromResponse: empty response detected");

			// Unlike the view-model overload, an empty element is handed back as null rather than
			// as an empty string.
			data = null;
			return false;
		}

		internal static void ConfigWPFLogging()
		{
			// Refresh rereads the trace configuration before the listeners are added. Both WPF
			// sources then write to the console and the logger at Warning level and above.
			PresentationTraceSources.Refresh();
			var dataBinding = PresentationTraceSources.DataBindingSource;
			dataBinding.Listeners.Add(new ConsoleTraceListener());
			dataBinding.Listeners.Add(new NLogDataBindingSourceTraceListener());
			dataBinding.Switch.Level = SourceLevels.Warning;

			var dependencyProperty = PresentationTraceSources.DependencyPropertySource;
			dependencyProperty.Listeners.Add(new ConsoleTraceListener());
			dependencyProperty.Listeners.Add(new NLogDependencyPropertySourceTraceListener());
			dependencyProperty.Switch.Level = SourceLevels.Warning;
		}

		/// <summary>
		/// Packs WPF modifiers into the 1/2/4 mask of the Modifier enum and ignores other modifiers
		/// such as the Windows key. For example, Ctrl+Shift gives 3 and Alt alone gives 4.
		/// </summary>
		internal static int ToRvbModifier(this ModifierKeys modifiers)
		{
			if (modifiers == 0)
				return 0;

			var mask = 0;
			if ((modifiers & ModifierKeys.Shift) == ModifierKeys.Shift)
				mask += 1;

			if ((modifiers & ModifierKeys.Control) == ModifierKeys.Control)
				mask += 2;

			if ((modifiers & ModifierKeys.Alt) == ModifierKeys.Alt)
				mask += 4;

			return mask;
		}

		/// <summary>
		///		Return the virtual key code for the key parameter.
		/// </summary>
		/// <param name="key"></param>
		/// <returns></returns>
		public static int KeyCode(this Key key)
		{
            return KeyInterop.VirtualKeyFromKey(key);
		}

		/// <summary>
		///		Return the key object of the keycode parameter.
		/// </summary>
		/// <param name="keyCode"></param>
		/// <returns></returns>
		public static Key Key(int keyCode)
		{
            return KeyInterop.KeyFromVirtualKey(keyCode);
		}

		/// <summary>
		/// Reads the character after the first '&amp;' in a caption. A letter maps to its Key, so
		/// "&amp;Save" gives [Key.S]. A digit maps to both the top-row key and the keypad key, so
		/// "&amp;1" gives [D1, NumPad1]. With no usable shortcut, the result is a single Key.None.
		/// </summary>
		public static IList<Key> GetShortcutKeys(string caption)
		{
			var ret = new Key[1];
			if (string.IsNullOrEmpty(caption))
				return ret;

			var pos = caption.IndexOf("&", StringComparison.Ordinal);
			if (pos < 0)
				return ret;

			// peek
			var s = caption[pos + 1];
			if (!char.IsNumber(s))
			{
				Key key;
				// Upper-casing matches WPF member names such as S. Characters with no Key member,
				// such as punctuation, are logged and give no shortcut.
				if (Enum.TryParse(char.ToUpper(s).ToString(CultureInfo.InvariantCulture), out key))
					return new[] { key };

				if (Logger.IsWarnEnabled())
					Logger.Warn("Invalid character key '{0}': shortcut not created", s);

				return ret;
			}

			var keys = new Key[2];
			if (Enum.TryParse(string.Format("D{0}", s), out keys[0]))
			{
				if (Enum.TryParse(string.Format("NumPad{0}", s), out keys[1]))
					return keys;

				if (Logger.IsWarnEnabled())
					Logger.Warn("Invalid numeric padkey '{0}': shortcut not created", s);
				return ret;
			}

			if (Logger.IsWarnEnabled())
				Logger.Warn("Invalid numeric key '{0}': shortcut not created", s);

			return ret;
		}

		/// <summary>
		/// The handler is passed by reference, so removing subscribers clears the caller's field.
		/// </summary>
		public static void ClearEventHandlers<TEventArgs>(ref EventHandler<TEventArgs> handler)
		{
			if (handler == null)
				return;

			// GetInvocationList returns a snapshot array, so each subscriber can be removed from
			// the ref field during the loop; once the last one is removed the field is null.
			foreach (var subscriber in handler.GetInvocationList())
				handler -= (EventHandler<TEventArgs>)subscriber;
		}

		#region inner classes

		/// <summary>
		/// Sends every WPF data-binding trace to the shared logger at warning level, whether it
		/// arrives as a fragment or as a whole line.
		/// </summary>
		private class NLogDataBindingSourceTraceListener : TraceListener
		{
			public override void Write(string message)
			{
				Logger.Warn("DataBindingSource: {0}", message);
			}

			public override void WriteLine(string message)
			{
				Logger.Warn("DataBindingSource: {0}", message);
			}
		}

		/// <summary>
		/// Does the same for dependency-property traces, with its own prefix so the two sources can
		/// be told apart in the log.
		/// </summary>
		private class NLogDependencyPropertySourceTraceListener : TraceListener
		{
			public override void Write(string message)
			{
				Logger.Warn("DependencyPropertySource: {0}", message);
			}

			public override void WriteLine(string message)
			{
				Logger.Warn("DependencyPropertySource: {0}", message);
			}
		}

		#endregion
	}
}
