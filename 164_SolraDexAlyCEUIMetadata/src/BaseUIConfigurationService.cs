/*
 * Builds a form's runtime control tree from a descriptor tree and then wires the controls
 * together. Configure gets the descriptor from the subclass and may rewrite it with
 * NextLayoutTransformer. It registers the form name, copies form-level settings to the owner and
 * picks a revoke checker. It then walks the descriptors recursively, so each accessible one
 * becomes a bound control that is added to its parent and registered by name in _controls. Links
 * are collected during the walk and resolved only afterwards through HasComponent and
 * GetComponent. Because the form name goes in with Dictionary.Add, a second Configure call on the
 * same instance throws.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Collections;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Panels;
using SolraDex.AlyCE.UI.Common.ViewInfo;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Metadata
{
	public abstract class BaseUIConfigurationService : IUIConfigurationService
	{
		#region private readonly fields

		protected static readonly ILogManager Logger = FrameworkServices.Logger;
		private readonly BaseForm _owner;
		/// <summary>
		/// Maps descriptor names, plus the form name, to control ids. GetComponent turns an id back
		/// into a control through the owner's host.
		/// </summary>
		private readonly IDictionary<string, Guid> _controls;
		/// <summary>
		/// Holds each created control whose descriptor declares links, together with those links,
		/// until FinalizeControlLinks resolves them.
		/// </summary>
		private readonly IDictionary<BaseControl, IList<Link>> _controlWithLinks;
		/// <summary>
		/// Set by Configure before the descriptor walk, which reads it for every IWithRevoke
		/// descriptor.
		/// </summary>
		private ICheckRevoke _revoke;
        
		#endregion

		#region Abstract methods

		/// <summary>
		/// Subclasses supply the descriptor tree. Configure calls Init on it once before using it.
		/// </summary>
		protected abstract IFormDescriptor CreateFormDescriptor();

		#endregion

		protected BaseUIConfigurationService(BaseForm owner)
		{
			if (owner == null)
				throw new ArgumentNullException("owner");

			_owner = owner;
			_controls = new Dictionary<string, Guid>();
			_controlWithLinks = new Dictionary<BaseControl, IList<Link>>();
		}

		#region IFormConfiguration methods

		/// <summary>
		/// Configures the owner form.
		/// </summary>
		public virtual void Configure() 
		{
			// The stopwatch runs only when info logging is on. It is restarted after descriptor
			// creation, so the final log covers the transform, the walk and link finalization.
			var statistic = new Stopwatch();
		    if (Logger.IsInfoEnabled())
                statistic.Start();

			var formDescriptor = CreateFormDescriptor();
			formDescriptor.Init();

            if (Logger.IsInfoEnabled())
            {
                statistic.Stop();
                Logger.Info("FormDescriptor created: Elapsed '{0}'", statistic.Elapsed);
                statistic.Restart();
            }

			// When NextLayout is set, formDescriptor is replaced by the adapter that Transform
			// returns, so the rest of the method works on the adapter. Transform throws if no
			// adapter accepts the form.
			if(_owner.NextLayout)
			{
			    var transformerSStatistic = new Stopwatch();
                if (Logger.IsInfoEnabled())
                {
                    var formInfo = formDescriptor.FormInfo;
                    Logger.Info("experimental 'next' layout for '{0}' START", formInfo.FormName);
                    transformerSStatistic.Start();
                }

				var transformer = new NextLayoutTransformer(formDescriptor);
				formDescriptor = transformer.Transform();

                if (Logger.IsInfoEnabled())
                {
                    transformerSStatistic.Stop();
                    var formInfo = formDescriptor.FormInfo;
                    Logger.Info("experimental 'next' layout for '{0}' END => {1}", formInfo.FormName, transformerSStatistic.Elapsed);
                }
			}

			// Chiavi solo per BaseForm
			_controls.Add(formDescriptor.FormInfo.FormName, _owner.Id);
			// These form-level settings go straight onto the owner, because the form descriptor
			// does not create a control of its own.
			_owner.LayoutInfo = formDescriptor.LayoutInfo;
			_owner.ToolbarEnabled = formDescriptor.ToolbarEnabled;

			// For a container-shaped form descriptor, the owner itself is bound and given the
			// layout manager and caption, not a newly created control.
			var control = formDescriptor as ContainerControlDescriptor;
			if (control != null)
			{
				// se ho uno specifico layout manager ... lo setto
				var manager = control.LayoutManager;
				if (manager != null)
					_owner.LayoutManager = manager;

				// Setto su _owner il titolo
				_owner.Caption = control.Caption;

				// The same binder, taken from the owner, is used for every control created in
				// ConfigureControl.
				var whereToBind = (IBinder)_owner.GetBindable();

			    CreateBindings(whereToBind, control, _owner);
			}

			// A null IdVoceTs gives a NullRevoke. A value gives a SideBarRevoke built from that
			// id, which later decides which IWithRevoke descriptors are skipped.
			var itemId = formDescriptor.FormInfo.IdVoceTs;
			if (!itemId.HasValue)
			{
				if (Logger.IsWarnEnabled())
					Logger.Warn("Revoke della sidebar disabilitato per la form '{0}': IdVoceTs NULL", formDescriptor.FormInfo.FormName);

				_revoke = new NullRevoke();
			}
			else
			{
				_revoke = new SideBarRevoke(itemId.Value);
			}

			// The form descriptor is passed as the top-level child list, with the owner as parent.
			Configure(formDescriptor, _owner);

			// This runs last so that a link can target a control created later in the walk than
			// its source.
			FinalizeControlLinks();

            if (Logger.IsInfoEnabled())
            {
                statistic.Stop();
                Logger.Info("FormConfiguration terminated: Elapsed '{0}'", statistic.Elapsed);
            }
		}

		#endregion

		#region protected virtual methods

		/// <summary>
		/// Computes implicit links first, then creates a control for each child. A revoked
		/// descriptor is skipped along with its whole subtree, because ConfigureControl is never
		/// called for it.
		/// </summary>
		protected virtual void Configure(IEnumerable<ControlDescriptor> container, BaseControl owner)
		{
			if (container == null)
				throw new ArgumentNullException("container");

			if (owner == null)
				throw new ArgumentNullException("owner");

			ComputeImplicitLinks(container);

			foreach (var descriptor in container)
			{
				var d = descriptor as IWithRevoke;
				if (d != null && _revoke.CheckRevoke(d))
				{
					if (Logger.IsInfoEnabled())
						Logger.Info(string.Format("Item non accessibile {0}.", d.ItemId));
					continue;
				}

				ConfigureControl(descriptor, owner);
			}
		}

        /// <summary>
        /// Empty hook, called on every child list before its controls are created, so an override
        /// can add links to the descriptors.
        /// </summary>
        protected virtual void ComputeImplicitLinks(IEnumerable<ControlDescriptor> descriptors)
        {
        }
		#endregion

		#region private methods

		/// <summary>
		/// For each recorded link, the target is looked up by link.To. A target that is not found
		/// is logged and skipped. Both runs a Get link and then a Set link.
		/// </summary>
		private void FinalizeControlLinks()
		{
			foreach (var pair in _controlWithLinks)
			{
				var ctrl = pair.Key;
				foreach (var link in pair.Value)
				{
					// GetComponent throws for a key that was never registered, so such a key yields
					// null here, as does a registered id the host did not return.
					var dest = HasComponent(link.To) ? GetComponent(link.To) : null;
					if (dest == null)
					{
						var msg = string.Format("Cannot find the control with ID {0} inside form! The link for {1} is not finalized.", link.To, ctrl.Id);
						Logger.Warn(msg);
						continue;
					}

					switch (link.Type)
					{
						case LinkType.Get:
							CreateGetLink(ctrl, dest);
							break;
						case LinkType.Set:
							CreateSetLink(ctrl, dest);
							break;
						case LinkType.Both:
							CreateGetLink(ctrl, dest);
							CreateSetLink(ctrl, dest);
							break;
						case LinkType.Binding:
							CreateBindingLink(ctrl, dest);
							break;
						case LinkType.Shortcuts:
							CreateShortcuts(ctrl, dest);
							break;
						default:
							// An unknown link type throws and stops finalization of all remaining
							// links.
							throw new ArgumentOutOfRangeException(string.Format("Unhandled LinkType value(s): {0}", link.Type));
					}
				}
			}
		}

		/// <summary>
		/// The source control subscribes the target as handler of Get requests. If either side
		/// lacks the needed interface, a warning is logged and no link is made.
		/// </summary>
		private void CreateGetLink(BaseControl fromControl, BaseControl toControl)
		{
			if (fromControl == null)
				throw new ArgumentNullException("fromControl");

			if (toControl == null)
				throw new ArgumentNullException("toControl");

			var subscriber = fromControl as ICanSubscribeGetRuntimeValueRequest;
			if (subscriber == null)
			{
				const string msg = "The control {0} cannot Subscribe runtime Get value request. Link ingored!";
				if (Logger.IsWarnEnabled())
					Logger.Warn(string.Format(msg, fromControl.Caption));
				return;
			}

			var handler = toControl as ICanHandleGetRuntimeValueRequest;
			if (handler == null)
			{
				const string msg = "The control {0} cannot Handle runtime Get value request. Link ingored!";
				if (Logger.IsWarnEnabled())
					Logger.Warn(string.Format(msg, toControl.Caption));
				return;
			}

			subscriber.Subscribe(handler);
		}

		/// <summary>
		/// Same as CreateGetLink, but uses the Set request interfaces.
		/// </summary>
		private void CreateSetLink(BaseControl fromControl, BaseControl toControl)
		{
			if (fromControl == null)
				throw new ArgumentNullException("fromControl");

			if (toControl == null)
				throw new ArgumentNullException("toControl");

			var subscriber = fromControl as ICanSubscribeSetRuntimeValueRequest;
			if (subscriber == null)
			{
				const string msg = "The control {0} cannot Subscribe runtime Set value request. Link ingored!";
				if (Logger.IsWarnEnabled())
					Logger.Warn(string.Format(msg, fromControl.Caption));
				return;
			}

			var handler = toControl as ICanHandleSetRuntimeValueRequest;
			if (handler == null)
			{
				const string msg = "The control {0} cannot Handle runtime Set value request. Link ingored!";
				if (Logger.IsWarnEnabled())
					Logger.Warn(string.Format(msg, toControl.Caption));
				return;
			}

			subscriber.Subscribe(handler);
		}

		/// <summary>
		/// Unlike Get and Set, a pair without the binding interfaces is skipped without any log.
		/// </summary>
		private void CreateBindingLink(BaseControl fromControl, BaseControl toControl)
		{
			if (fromControl == null)
				throw new ArgumentNullException("fromControl");

			if (toControl == null)
				throw new ArgumentNullException("toControl");

			var subscriber = fromControl as ICanSubscribeSetBinding;
			var handler = toControl as ICanHandleSetBinding;
			if ((subscriber != null) && (handler != null))
			{
				subscriber.Subscribe(handler);
			}
		}

		/// <summary>
		/// Adds the source control's ExternalShortcuts to the target. For the implicit links built
		/// by InitializeLinks, the target is the form.
		/// </summary>
		private void CreateShortcuts(BaseControl fromControl, BaseControl toControl)
		{
			if (fromControl == null)
				throw new ArgumentNullException("fromControl");

			if (toControl == null)
				throw new ArgumentNullException("toControl");

			ICanProvideExternalShortcuts listener = fromControl;
			var shortcuts = listener.ExternalShortcuts;
			((ICanHandleExternalShortcuts)toControl).AddExternalShortcuts(shortcuts);
		}

		#region ConfigureControl

		/// <summary>
		/// Fixed order: create the control, bind it, add and register it, add the implicit shortcut
		/// link, record its links, set the layout manager, recurse into children, then merge the
		/// context menu.
		/// </summary>
		private void ConfigureControl(ControlDescriptor descriptor, BaseControl owner)
		{
			if (descriptor == null)
				throw new ArgumentNullException("descriptor");

			if (owner == null)
				throw new ArgumentNullException("owner");

			var whereToBind = (IBinder)_owner.GetBindable();

		    var ctrl = descriptor.CreateControl();

            CreateBindings(whereToBind, descriptor, ctrl);

			// Throws if the name is already registered anywhere in the form, not only under this
			// parent.
			AddComponentToSpecificOwner(descriptor.Name, ctrl, owner);

			InitializeLinks(ctrl, descriptor);

			// The descriptor's Links list is stored as is, so links that InitializeLinks added
			// just before are included.
			if (descriptor.Links.Any())
				_controlWithLinks.Add(ctrl, descriptor.Links); // i link vengono analizzati alla fine poichè alcuni controlli potrebbero "apparire" più tardi

			var containerDescriptor = descriptor as ContainerControlDescriptor;
			if (containerDescriptor != null)
			{
				var container = ctrl as BaseContainerControl;
				if (container != null)
				{
					// se ho uno specifico layout manager ... lo setto
					var manager = containerDescriptor.LayoutManager;
					if (manager != null)
						container.LayoutManager = manager;
				}
			}

			// Configura i contenuti
			var childs = descriptor as IEnumerable<ControlDescriptor>;
			// Children are added under ctrl. AddComponentToSpecificOwner accepts only a container
			// or menu parent, so ctrl must be one of those.
			if (childs != null)
				Configure(childs, ctrl);

			// Configuro il menu
			var withContextMenu = ctrl as IWithContextMenu;
			// A control that offers a context menu must already own a non-null menu, because the
			// descriptor's items are appended to it.
			if (withContextMenu == null)
				return; // se il controllo non ha menu ...

			if (withContextMenu.ContextMenu == null)
				throw new ArgumentException("ContextMenu should be not null");

			if (descriptor is BRIRENEXSideBarMenuItemDescriptor)
				return;  // particolarità legata al tipo di controllo di partenza :<

			var descriptorWithMenu = descriptor as IWithContextMenuDescriptor;
			if (descriptorWithMenu == null)
			{
				if (Logger.IsWarnEnabled())
					Logger.Warn("ControlDescriptor '{0}' should implement IWithContextMenuDescriptor interface", descriptor.GetType());
				return;
			}

			// A descriptor with no menu leaves the control's existing menu unchanged.
			if (descriptorWithMenu.ContextMenu == null)
				return;
			
			// creo il controllo BaseMenu da descriptor
			var baseMenu = (BRIRENEXContextMenu)((ControlDescriptor)descriptorWithMenu.ContextMenu).CreateControl();
			// A temporary menu is built from the menu descriptor. Each descriptor/control pair it
			// lists gets its bindings, recursively for nested menus.
			foreach (var pair in descriptorWithMenu.ContextMenu.BaseControlDescriptors)
			{
				InitMenuBindings(whereToBind, pair.Value, pair.Key);
			}

			// devo agganciare al BaseControl i MenuItems che ha definito descriptor
			var items = ((BaseMenu) baseMenu).MenuItems;
			// The temporary menu's items are moved onto the control's own context menu.
			foreach (var m in items)
			{
				((BaseMenu) withContextMenu.ContextMenu).AddMenuItem(m);
			}
		}

		/// <summary>
		/// Di ogni controllo mi occupo che abbia un Shortcut valido
		/// </summary>
		/// <param name="control"></param>
		/// <param name="descriptor"></param>
		private void InitializeLinks(BaseControl control, ControlDescriptor descriptor)
		{
			if (control == null)
				throw new ArgumentNullException("control");

			if (descriptor == null)
				throw new ArgumentNullException("descriptor");

			// Adds a Shortcuts link pointing to the form when the control can initialize
			// shortcuts, has Shortcuts set, and has no such link yet. FinalizeControlLinks then
			// calls CreateShortcuts with this control and the form, so the form receives the
			// control's ExternalShortcuts. The descriptor itself is changed, so a later pass finds
			// the link and adds no duplicate.
			var c = control as ICanInitializeShortcuts;
			if (c == null)
				return; // il controllo non è in grado di gestire gli shortcuts

			if (control.Shortcuts == null)
				return; // non ho definito shortcuts per il controllo

			var hasShortcutsLink = descriptor.Links.Any(l => l.Type == LinkType.Shortcuts);
			if (hasShortcutsLink)
				return; // qualcuno ha già definito la provenienza degli shortcut

			// devo inizializzare i nuovi shortcuts > la sorgente è il _owner
			var link = new Link(_owner.Id.ToString(), LinkType.Shortcuts);
			descriptor.Links.Add(link);
		}

		/// <summary>
		/// Ho separato la definizione dei binders dalla descrizione del controllo (CreateTree)
		/// </summary>
		/// <param name="binder"></param>
		/// <param name="descriptor"></param>
		/// <param name="control"></param>
		private void InitMenuBindings(IBinder binder, ControlDescriptor descriptor, BaseControl control)
		{
			// Bind
            CreateBindings(binder, descriptor, control);

			// Se ha dei controlli annidati ...
			var descriptors = descriptor as IMenuWithChilds;
			// Walks nested menu descriptors depth first, binding each control with the same
			// binder.
			if (descriptors == null)
				return; // non contiene elementi ulteriori

			foreach (var pair in descriptors.BaseControlDescriptors)
				InitMenuBindings(binder, pair.Value, pair.Key);
		}

	    /// <summary>
	    /// Sets default values before adding bindings. A toolbar is then also initialized with the
	    /// binder.
	    /// </summary>
	    private void CreateBindings(IBinder binder, ControlDescriptor descriptor, BaseControl control)
	    {
            descriptor.CreateDefaultValues(control);

            foreach (var bindingConfig in descriptor.CreateBindings())
                binder.Add(control, bindingConfig);

            InitializeInfoLine(descriptor, control);

            var toolbar = control as BaseToolbar;
            if (toolbar == null)
                return;

            toolbar.Initialize(binder);
        }

		private void InitializeInfoLine(ControlDescriptor descriptor, BaseControl control)
		{
			if (descriptor == null)
				throw new ArgumentNullException("descriptor");

			if (control == null)
				throw new ArgumentNullException("control");

			// Precedence for the info line: descriptor.InfoLine, then the property's InfoLine,
			// then its Description, else null. For example, with no descriptor InfoLine, a null
			// property InfoLine and a Description of "Code", the result is "Code".
			string infoLine = null;
			var propertyDescriptor = descriptor.PropertyDescriptor;
			if (propertyDescriptor != null)
			{
				var desc = propertyDescriptor.Descriptions;
				if (desc != null)
				{
					infoLine = desc.InfoLine ?? desc.Description;
				}
			}

			control.InfoLine = descriptor.InfoLine ?? infoLine;
		}

		#endregion ConfigureControl

		/// <summary>
		/// The name is registered only after the control has been added to its parent. A failed add
		/// therefore leaves no entry, and the error is logged and rethrown.
		/// </summary>
		private void AddComponentToSpecificOwner(string key, BaseControl ctrl, BaseControl owner)
		{
			if (string.IsNullOrEmpty(key))
				throw new ArgumentNullException("key");

			if (ctrl == null)
				throw new ArgumentNullException("ctrl");

			if (_controls.ContainsKey(key))
			{
				var msg = string.Format("component with same key '{0}' already added!", key);
				Logger.Error(msg);
				throw new ArgumentException(msg);
			}

			try
			{
				var ownerContainer = owner as BaseContainerControl;
				if (ownerContainer != null)
				{
					ownerContainer.AddControl(ctrl);
					_controls.Add(key, ctrl.Id);
					return;
				}

				var ownerMenu = owner as BaseMenu;
				if (ownerMenu != null)
				{
					// A menu parent needs the control to be an IMenuItem, because of the cast.
					ownerMenu.AddMenuItem((IMenuItem)ctrl);
					_controls.Add(key, ctrl.Id);
					return;
				}

				throw new ArgumentOutOfRangeException("owner", "unexpected container");
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("AddComponent' {0}' '{1}' failed", ctrl.Id, ctrl.GetType());
					Logger.Error(ex);
				}
				throw;
			}
		}

		/// <summary>
		/// A key equal to the owner id string returns the owner itself. An unregistered key throws.
		/// A registered id returns null when the host has no such component or it is not a
		/// BaseControl.
		/// </summary>
		public BaseControl GetComponent(string key)
		{
			if (String.IsNullOrEmpty(key))
				throw new ArgumentNullException("key");

			if (string.Equals(key, _owner.Id.ToString()))
				return _owner;

			Guid id;
			if (!_controls.TryGetValue(key, out id))
			{
				var msg = string.Format("control '{0}' not found", key);
				throw new ArgumentOutOfRangeException("key", msg);
			}

			BaseComponent bind;
			_owner.Host.TryGetComponent(id, out bind);
			return bind as BaseControl;
		}

		/// <summary>
		/// Accepts the same keys as GetComponent without asking the host, so true here does not
		/// mean GetComponent returns a control.
		/// </summary>
		public bool HasComponent(string key)
		{
			if (String.IsNullOrEmpty(key))
				throw new ArgumentNullException("key");

			if (string.Equals(key, _owner.Id.ToString()))
				return true;

			return _controls.ContainsKey(key);
		}

		#endregion private methods
	}
}
