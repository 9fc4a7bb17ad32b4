/*
 * Implements a compact document-link control: a text box, a clickable label, a lookup button and a
 * drop-down menu button, all bound by name to a TMSArchelesosViewModel that the control creates in
 * Init. The WithPubblicazioneAttuale entity drives everything. When it changes while the control
 * is active, InternalInit recomputes Enabled from the DMS configuration, re-initializes the view
 * model and redoes the layout. The IArchelesosProvider operations build a BoArchelesos request
 * from the entity's Guid, EntityCode and view-model state, then start it on the owning form. Each
 * handles the asynchronous response by showing an error box or updating the entity through the
 * lazily created DMS service.
 */
namespace SolraDex.AlyCE.UI.Components
{
	using System;
	using System.ComponentModel;
	using System.Linq;
	using System.Linq.Expressions;
	using System.Reflection;
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Data;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Shared.Contracts.Services;
	using UI.Common.Binders;
	using UI.Common.Binders.Configs;
	using UI.Common.Components;
	using UI.Common.Components.Controls;
	using UI.Common.Components.Controls.Menu;
	using UI.Common.Helpers;
	using UI.Common.Layouts;
	using UI.Common.Messages;
	using UI.Common.Models;
	using UI.Common.Programs;
	using UI.Common.Services;

	/// <summary>
	/// Init must run before CreateControls or any provider call, because both use Binder or cast
	/// DataContext, which only Init assigns.
	/// </summary>
	public class TMSArchelesos
		: BaseContainerValueControl, IArchelesosProvider, IComplexControlService, IWithBinderService
	{
		/// <summary>
		/// Lower bound for the total width handed to the four children by CreateControls.
		/// </summary>
		private const double MinWidth = 50;
		private IDMSServiceContract _dmsService;

		private TMSButton _btnLookup;

		/// <summary>
		/// <see cref="DependencyProperty"/> di tipo <see cref="IWithPubblicazioneAttuale"/>
		/// </summary>
		public static DependencyProperty WithPubblicazioneAttualeProperty =
			DependencyProperty.Register("WithPubblicazioneAttuale", typeof(IWithPubblicazioneAttuale), typeof(TMSArchelesos),
										new PropertyMetadata(null, OnEntityWithPubblicazioneAttualeChanged));

		public TMSArchelesos()
		{
			// The control starts disabled; only HandleEnabling can turn it on once an entity with
			// a valid configuration is present.
			Enabled = false;
		}

		public INotifyPropertyChanged DataContext { get; private set; }

		public IBinder Binder { get; private set; }

		protected internal override void Init(IComponentHost host)
		{
			base.Init(host);
			// The view model receives this control, and the same instance serves as both
			// DataContext and the object the ModelBinder binds to, so bindings and NotifyViewModel
			// see one shared state.
			var viewModel = new TMSArchelesosViewModel(this);
			Binder = new ModelBinder(viewModel);
			DataContext = viewModel;
		}

		public override void Activate()
		{
			// Repeated activation is ignored, so InternalInit runs once per activation here; later
			// entity changes reach it through the property-changed callback instead.
			if (IsActive) return;
			base.Activate();
			InternalInit();
		}

		/// <summary>
		/// Configurazione HM40
		/// </summary>
		public DMSConfiguration DMSConfiguration { get; private set; }

		/// <summary>
		/// Espone l'oggetto di dominio dalla quale si prende <c>EntityCode</c> e il <c>Guid</c>
		/// </summary>
		public IWithPubblicazioneAttuale WithPubblicazioneAttuale
		{
			get { return (IWithPubblicazioneAttuale)GetValue(WithPubblicazioneAttualeProperty); }
			set { TrySetValue(WithPubblicazioneAttualeProperty, value, false); }
		}

		private static void OnEntityWithPubblicazioneAttualeChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
		{
			if (sender == null) throw new ArgumentNullException("sender");

			var tmsArchelesos = (TMSArchelesos)sender;
			// Changes made before activation are only stored; Activate picks up the current value
			// when it runs InternalInit.
			if (!tmsArchelesos.IsActive) return;

			tmsArchelesos.InternalInit();
		}

		private void InternalInit()
		{
			// The order matters: Enabled and DMSConfiguration are refreshed before the view model
			// is re-initialized and before the layout is recomputed.
			HandleEnabling();
			NotifyViewModel();
			HandleLayout();
		}

		/// <summary>
		/// Places the children again for the new state and sends their places to the client.
		/// </summary>
		private void HandleLayout()
		{
			DoLayout();
			if (IsActive)
			{
				// DoLayout always runs, but layout data is pushed through a controller only while
				// the control is active.
				Host.CreateController(this).SendComputedLayoutDataUpdates();
			}
		}

		private void HandleEnabling()
		{
			if (WithPubblicazioneAttuale == null)
			{
				// DMSConfiguration is left as it was on this path, so it can still hold the
				// previous entity's configuration.
				Enabled = false;
				return;
			}

			if (WithPubblicazioneAttuale.EntityCode <= 0)
			{
				// A non-null entity must carry a positive EntityCode; zero or negative values stop
				// initialization with an exception rather than disabling the control.
				throw new InvalidOperationException("Expected positive value for property 'Entita'");
			}

			DMSConfiguration = DMSService.GetDMSConfiguration(WithPubblicazioneAttuale);
			if (DMSConfiguration == null)
			{
				throw new InvalidOperationException("Expected NOT NULL DMSConfiguration");
			}

			if (DMSConfiguration.HasArchivia)
			{
				// A configuration with HasArchivia set is rejected outright, whatever the other
				// flags say.
				throw new InvalidOperationException("Document management system 'Archivia PLUS' is not handled");
			}

			// All three flags must be true; for example, ArchiviazioneAbilitata and HasKnos true
			// but HM40Enabled false leaves the control disabled.
			Enabled = DMSConfiguration.ArchiviazioneAbilitata && DMSConfiguration.HasKnos && DMSConfiguration.HM40Enabled;
		}

		private void NotifyViewModel()
		{
			((TMSArchelesosViewModel)DataContext).Initialize(this);
		}

		public IDMSServiceContract DMSService
		{
			get
			{
				// Created on first access and cached in _dmsService, so every later call reuses
				// the same instance.
				if (_dmsService == null)
				{
					var factory = new Biz.BizFactory();

					var assemblyName = DMSAssemblyInfo.DMSAssemblyName;
					// The type to instantiate is the class name prefixed by the assembly name and
					// a dot, resolved at run time by BizFactory.
					var typeNameToInstantiate = string.Format("{0}.{1}", assemblyName, DMSAssemblyInfo.DMSClassName);
					_dmsService = factory.CreateBiz<IDMSServiceContract>(assemblyName, typeNameToInstantiate);
				}

				return _dmsService;
			}
		}

		public override ILayoutManager GetLayoutManager()
		{
			// Children are stacked horizontally in the order CreateControls adds them: text,
			// label, lookup button, menu button.
			return new StackLayoutManager(Orientation.Horizontal, false);
		}

		public override void CreateControls()
		{
			#region Layout

			var proposedLayout = LayoutInfo;
			// A layout must be assigned before controls are created; a missing or NullLayoutInfo
			// layout is treated as a configuration error.
			if (proposedLayout == null || proposedLayout is NullLayoutInfo)
			{
				throw new InvalidOperationException("Expected NOT NULL LayoutInfo");
			}

			var proposedSize = proposedLayout.Size;
			IContainerControl parent = this;

			var textSize = proposedSize.Width;
			// Widths below MinWidth are raised with a warning; for example, 40 becomes 50.
			if (textSize < MinWidth)
			{
				if (Logger.IsWarnEnabled()) Logger.Warn("TMSArchelsos component 'width' fixed from '{0}' to MinWidth '{1}'", textSize, MinWidth);
				textSize = MinWidth;
			}

			// post: stabilisco le dimensioni dei controlli
			var labelWidth = 20.0;
			var buttonWidth = 20.0;
			var spaceWidth = 10.0;

			// pre: effettuo calcoli per le dimensioni dei controlli
			var fixedSizeOfChildren = labelWidth + buttonWidth + spaceWidth;
			// The text box gets what remains after the fixed 50 of the other three children: a
			// width of 200 leaves 150, while the minimum 50 leaves 0.
			var availableSizeForText = textSize - fixedSizeOfChildren;

			// post: assegno le dimensioni ai controlli
			#endregion

			#region TMSTextValue
			var tmsText =
				new TMSTextValue
				{
					Tag = DisableHandleEnabling,
					LayoutInfo = new StackLayoutInfo(availableSizeForText) { Margin = new Thickness(0.0) }
				};
			parent.AddControl(tmsText);
			// The text shows DmsValue and is editable only while IsDmsInEditing is true; the
			// one-way enabled binding never writes back.
			Binder
				.Add(tmsText, new ValuePropertyBindingConfig(ToProperty(o => o.DmsValue)))
				.Add(tmsText, new EnabledPropertyBindingConfig(ToProperty(o => o.IsDmsInEditing), BindingMode.OneWay))
				;
			#endregion

			#region TMSLabel
			var tmsLabel =
				new TMSLabel
				{
					Enabled = Enabled,
					LayoutInfo = new StackLayoutInfo(labelWidth) { Margin = new Thickness(0.0) },
				};
			parent.AddControl(tmsLabel);
			Binder
				.Add(tmsLabel, new CommandPropertyBindingConfig(ToMethod(o => o.ClickLabel()).Name, ToMethod(o => o.CanClickLabel()).Name))
				.Add(tmsLabel, new BackColorPropertyBindingConfig(ToProperty(o => o.BackColor), BindingMode.OneWay))
				;
			#endregion

			#region TMSButton
			// Kept in a field, unlike the other children, so the lookup button remains reachable
			// after creation.
			_btnLookup =
				new TMSButton
				{
					LayoutInfo = new StackLayoutInfo(buttonWidth) { Margin = new Thickness(0.0) },
					Style = TMSButton.ButtonStyle.Image,
					Image = "lookup",
					ImageAlignment = TMSButton.ButtonImageAlignment.ImageCentred,
					ImageDimension = ImageDimension.Height
				};
			parent.AddControl(_btnLookup);
			Binder.Add(_btnLookup, new CommandPropertyBindingConfig(ToMethod(o => o.ClickLookup()).Name, ToMethod(o => o.CanClickLookup()).Name));

			// This button takes the spaceWidth slot and only hosts the context menu built below.
			var tmsButton =
				new TMSButton
				{
					LayoutInfo = new StackLayoutInfo(spaceWidth) { Margin = new Thickness(0.0) },
					Style = TMSButton.ButtonStyle.Image,
					Image = "arrow.down"
				};
			parent.AddControl(tmsButton);

			var lookupItem = new TMSContextMenuItem { Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(67820) };
			tmsButton.ContextMenu.AddMenuItem(lookupItem);
			Binder.Add(lookupItem, new CommandPropertyBindingConfig(ToMethod(o => o.ClickItemLookupProtocols()).Name, ToMethod(o => o.CanClickItemLookupProtocols()).Name));

			var lookupCaption = new TMSContextMenuItem();
			tmsButton.ContextMenu.AddMenuItem(lookupCaption);
			// This item has no fixed caption; its text follows CaptionMenuProtocollo from the view
			// model.
			Binder.Add(lookupCaption, new CaptionPropertyBindingConfig(ToProperty(o => o.CaptionMenuProtocollo), BindingMode.OneWay));

			Binder.Add(lookupCaption, new CommandPropertyBindingConfig(ToMethod(o => o.ClickItemViewProtocol()).Name, ToMethod(o => o.CanClickItemViewProtocol()).Name));

			var publishItem = new TMSContextMenuItem { Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(67801) };
			tmsButton.ContextMenu.AddMenuItem(publishItem);
			Binder.Add(publishItem, new CommandPropertyBindingConfig(ToMethod(o => o.ClickItemPublish()).Name, ToMethod(o => o.CanClickItemPublish()).Name));

			var viewLinks = new TMSContextMenuItem { Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(67814) };
			tmsButton.ContextMenu.AddMenuItem(viewLinks);
			Binder.Add(viewLinks, new CommandPropertyBindingConfig(ToMethod(o => o.ClickItemViewLinks()).Name, ToMethod(o => o.CanClickItemViewLinks()).Name));

			var removeAssociation = new TMSContextMenuItem { Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(67799) };
			tmsButton.ContextMenu.AddMenuItem(removeAssociation);
			Binder.Add(removeAssociation, new CommandPropertyBindingConfig(ToMethod(o => o.ClickItemRemovePublication()).Name, ToMethod(o => o.CanClickItemRemovePublication()).Name));
			#endregion
		}

		#region IArchelesosProvider Members

		void IArchelesosProvider.Publish()
		{
			var form = GetBaseForm();
			var boArchelesos = GetBoArchelesos(TipoOperazione.PubblicazioneDocumento);
			if (boArchelesos == null)
			{
				return;
			}

			// The callback runs when the action completes; a LastError number of 0 counts as
			// success.
			boArchelesos.StartAction(form, new ExternalCallerInfoResponse(response =>
			{
				var boResponse = (BoArchelesosInfoResponse)response;

				if (boResponse.LastError.Number == 0)
				{
					// Even on success, a non-positive IDKnos is reported as a failed publication
					// and the entity is not reloaded.
					if (boResponse.IDKnos <= 0)
					{
						var caption = GetString((long)MessageCodesUI.Error);
						var message = "Publish failed";
						form.ShowMessageBox(caption, message, TMSMessageBox.Style.Critical, e => { });
						return;
					}

					var withPubblicazioneAttuale = WithPubblicazioneAttuale;
					// The entity is passed through a local variable by ref; whatever the service
					// writes back stays in that local and is not assigned to
					// WithPubblicazioneAttuale here.
					DMSService.LoadPublication(ref withPubblicazioneAttuale);
					return;
				}

				var caption2 = GetString((long)MessageCodesUI.Error);
				var message2 = response.LastError.Description;
				form.ShowMessageBox(caption2, message2, TMSMessageBox.Style.Critical, e => { });
				form.ShowStatusBar(message2);
			}));
		}

		public void GetProtocolFromLookup()
		{
			var baseForm = GetBaseForm();
			var boArchelesos = GetBoArchelesos(TipoOperazione.LookUpProtocollo);
			if (boArchelesos == null) return;

			boArchelesos.StartAction(baseForm, new ExternalCallerInfoResponse(response =>
			{
				var boResponse = (BoArchelesosInfoResponse)response;
				if (response.LastError.Number == 0)
				{
					((TMSArchelesosViewModel)DataContext).DmsValue = boResponse.Protocollo;
					return;
				}

				var caption = GetString((long)MessageCodesUI.Error);
				string message = response.LastError.Description;
				baseForm.ShowMessageBox(caption, message, TMSMessageBox.Style.Critical, e => { });
				baseForm.ShowStatusBar(message);
			}));
		}

		/// <summary>
		/// Returns null, after logging a warning, when there is no entity or when entity code 1 or
		/// 2 lacks its additional parameter. Throws when the Guid is empty or the code is not
		/// positive, so callers must handle both outcomes.
		/// </summary>
		private BoArchelesos GetBoArchelesos(TipoOperazione tipoOperazione)
		{
			if (WithPubblicazioneAttuale == null)
			{
				if (Logger.IsWarnEnabled()) Logger.Warn("Cannot ShowViewer because WithPubblicazioneAttuale is NULL. This should never happen!");
				return null;
			}

			if (WithPubblicazioneAttuale.Guid == Guid.Empty)
			{
				throw new ArgumentNullException(string.Format("Expected not empty Guid of {0}", WithPubblicazioneAttuale));
			}

			var entityCode = WithPubblicazioneAttuale.EntityCode;
			if (entityCode <= 0)
			{
				throw new ArgumentNullException(string.Format("Expected positive entityCode of {0}", WithPubblicazioneAttuale));
			}

			var boArchelesos = new BoArchelesos(tipoOperazione)
			{
				Guid = WithPubblicazioneAttuale.Guid.ToString(),
				Entita = WithPubblicazioneAttuale.EntityCode,
			};

			var viewModel = (TMSArchelesosViewModel)DataContext;
			// A protocol typed by the user is sent only while the view model is in editing mode.
			if (viewModel.IsDmsInEditing)
			{
				boArchelesos.Protocollo = viewModel.DmsValue;
			}

			// Codes 1 and 2 each need the first additional parameter, which goes into CodDocumento
			// or CodPrimaNota respectively; any other positive code is sent without either.
			if (entityCode == 1)
			{
				var additionalParam = GetAdditionalParam(WithPubblicazioneAttuale.AdditionalParams);
				if (string.IsNullOrEmpty(additionalParam))
				{
					if (Logger.IsWarnEnabled()) Logger.Warn("Cannot init BOArchelesos: unspecified document type for entity {0} with guid {1}", WithPubblicazioneAttuale, WithPubblicazioneAttuale.Guid);
					return null;
				}

				boArchelesos.CodDocumento = additionalParam;
			}
			else if (entityCode == 2)
			{
				var additionalParam = GetAdditionalParam(WithPubblicazioneAttuale.AdditionalParams);
				if (string.IsNullOrEmpty(additionalParam))
				{
					if (Logger.IsWarnEnabled()) Logger.Warn("Cannot init BOArchelesos: unspecified causal code for entity {0} with guid {1}", WithPubblicazioneAttuale, WithPubblicazioneAttuale.Guid);
					return null;
				}

				boArchelesos.CodPrimaNota = additionalParam;
			}

			return boArchelesos;
		}

		/// <summary>
		/// Returns the first argument as a string, or null when there are no arguments;
		/// IsNullOrEmpty in the caller treats both null and an empty result as missing.
		/// </summary>
		private string GetAdditionalParam(params object[] args)
		{
			if (args == null || !args.Any())
			{
				return null;
			}

			return Convert.ToString(args[0]);
		}

		void IArchelesosProvider.ShowViewer()
		{
			var baseForm = GetBaseForm();
			var boArchelesos = GetBoArchelesos(TipoOperazione.AccessoQB);
			if (boArchelesos == null) return;

			boArchelesos.StartAction(baseForm, new ExternalCallerInfoResponse(response =>
			{
				// Success needs no further action; only failures are shown, both as a critical
				// message box and in the status bar.
				if (response.LastError.Number == 0) return;

				var caption = GetString((long)MessageCodesUI.Error);
				string message = response.LastError.Description;
				baseForm.ShowMessageBox(caption, message, TMSMessageBox.Style.Critical, e => { });
				baseForm.ShowStatusBar(message);
			}));
		}

		void IArchelesosProvider.ShowLinks()
		{
			var baseForm = GetBaseForm();
			var boArchelesos = GetBoArchelesos(TipoOperazione.ConsultazioneCollegamenti);
			if (boArchelesos == null) return;

			boArchelesos.StartAction(baseForm, new ExternalCallerInfoResponse(response =>
			{
				if (response.LastError.Number == 0) return;

				var caption = GetString((long)MessageCodesUI.Error);
				string message = response.LastError.Description;
				baseForm.ShowMessageBox(caption, message, TMSMessageBox.Style.Critical, e => { });
				baseForm.ShowStatusBar(message);
			}));
		}

		void IArchelesosProvider.RemoveAssociation()
		{
			if (WithPubblicazioneAttuale == null)
			{
				if (Logger.IsWarnEnabled()) Logger.Warn("Cannot remove association because WithPubblicazioneAttuale is NULL. This should never happen!");
				return;
			}

			var baseForm = GetBaseForm();
			// The entity is read when the user answers, not when the dialog opens, and the service
			// is called only on an explicit Yes.
			Action<TMSMessageBox.Result> action = res =>
			{
				if (res != TMSMessageBox.Result.Yes) return;

				var withPubblicazioneAttuale = WithPubblicazioneAttuale;
				DMSService.RemoveAssociation(ref withPubblicazioneAttuale);
			};
			baseForm.ShowMessageBox(
				FrameworkServices.MessageComposer.GetDescriptionFromCode(7073),
				"L'operazione rimuoverà il collegamento con il software di gestione documentale e il documento lato Knos. L'operazione non sarà reversibile. Si desidera proseguire?",
				TMSMessageBox.Style.YesNo,
				action);
		}


		void IArchelesosProvider.SetProtocollo(string protocollo)
		{
			if (WithPubblicazioneAttuale == null)
			{
				if (Logger.IsWarnEnabled()) Logger.Warn("Cannot set protocollo because WithPubblicazioneAttuale is NULL. This should never happen!");
				return;
			}

			var withPubblicazioneAttuale = WithPubblicazioneAttuale;
			// Same by-ref pattern as publication: the value written back lands in the local
			// variable only.
			DMSService.SetProtocollo(ref withPubblicazioneAttuale, protocollo);
		}
		#endregion

		private BaseForm GetBaseForm()
		{
			// Every provider operation needs the hosting form to start actions and show messages,
			// so its absence is raised as an exception.
			var baseForm = TryGetForm(true);
			if (baseForm == null)
			{
				throw new ArgumentNullException("excpected NOT NULL baseForm for the component!");
			}
			return baseForm;
		}

		#region IComplexControlService Members

		IMessageContextService IComplexControlService.GetMessageContextService()
		{
			// Created once on first request and reused afterwards, so all callers share one
			// wrapper around this control.
			if (_messageContext == null)
			{
				_messageContext = new WrappedMessageContextService(this);
			}

			return _messageContext;
		}

		#endregion

		protected override void DisposeManagedResources()
		{
			base.DisposeManagedResources();
			// Clears the binding on the entity property and disposes the binder; Binder is set to
			// null so a second dispose skips it.
			BindingOperations.ClearBinding(this, WithPubblicazioneAttualeProperty);
			if (Binder != null)
			{
				Binder.Dispose();
				Binder = null;
			}
		}

		/// <summary>
		/// Turns a view-model property expression into its name for the binding configs, or an
		/// empty string when the expression does not resolve to a property.
		/// </summary>
		private static string ToProperty(Expression<Func<TMSArchelesosViewModel, object>> expr)
		{
			var property = ReflectionHelper.PropertyInfo(expr);
			if (property != null) return property.Name;
			return string.Empty;
		}

		/// <summary>
		/// Callers use only the Name of the returned method, pairing an action method with its
		/// Can-method for command bindings.
		/// </summary>
		private static MethodInfo ToMethod(Expression<Action<TMSArchelesosViewModel>> expr)
		{
			return ReflectionHelper.MethodInfo(expr);
		}

		/// <summary>
		/// Cache for the message context service, filled lazily by GetMessageContextService.
		/// </summary>
		private IMessageContextService _messageContext;
	}
}
