/*
 * Composite control that shows and changes the workflow state of the entity bound to its
 * WithStatoAttuale property. Init creates a TMSStatiViewModel and a ModelBinder around it.
 * Activate then builds the child buttons, labels and menu, binds each one by property name to that
 * view model, and initialises the view model from this control. Changing WithStatoAttuale repeats
 * that initialisation only once the control is active. ShowGridProgram opens an overlay panel
 * listing the available states, and SelectState loads the chosen state, closes the overlay and
 * hands the state to the view model.
 */
using System;
using System.Linq;

using System.Windows;
using System.Windows.Data;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Resources;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Components
{
    public class TMSStati : TMSFrame, IStatiProvider, IComplexControlService, IWithBinderService
    {
        /// <summary>
        /// Initial back color of label3, read once when CreateControls runs; later colors come from
        /// the LabelBackColor binding.
        /// </summary>
        private String _defaultLabelColor = "#000000";
        /// <summary>
        /// Created on the first GetMessageContextService call and reused afterwards.
        /// </summary>
        private IMessageContextService _messageContext;
        /// <summary>
        /// Set by ShowGridProgram and cleared by HideGridProgram; while it is non-null, no second
        /// overlay is opened.
        /// </summary>
        private IOverlayPanel _overlayPanel;

        #region dependency properties

        /// <summary>
        /// Registered under the name "WithStatoAttuale" with a null default, and
        /// OnEntityWithStatoAttualeChanged runs on every change. Entity value bindings built by
        /// TMSStatiDescriptor target this property through StatiPropertyBindingConfig.
        /// </summary>
        public static DependencyProperty StatoAttualeProperty = DependencyProperty.Register(
            "WithStatoAttuale",
            typeof(IWithStatoAttuale),
            typeof(TMSStati),
            new PropertyMetadata((IWithStatoAttuale)null, OnEntityWithStatoAttualeChanged));

        #endregion

        #region properties

        /// <summary>
        /// Holds the TMSStatiViewModel; InternalInit and SelectState cast it back to that type.
        /// </summary>
        public System.ComponentModel.INotifyPropertyChanged DataContext { get; private set; }

        /// <summary>
        /// Created in Init and used by CreateControls, so Init must run before Activate; disposal
        /// sets it back to null.
        /// </summary>
        public IBinder Binder { get; private set; }

        #endregion

        #region init

        protected internal override void Init(IComponentHost host)
        {
            base.Init(host);
            InternalSetup();
        }

        /// <summary>
        /// Builds the view model and binder, then forces the layout into a 170-wide strip at least
        /// 20 high, matching the child controls, which span x 0 to 170.
        /// </summary>
        private void InternalSetup()
        {
            TMSStatiViewModel viewModel = new TMSStatiViewModel(this);
            this.Binder = new ModelBinder(viewModel);
            this.DataContext = viewModel;


            Int32 width = 170;
            Size size = base.LayoutInfo.Size;
            // Size is a struct copy, so the result is written back through ILayoutInfoSet. For
            // example, a 100x15 layout becomes 170x20, because the new Size has width 0 until the
            // width is set, while a 100x25 layout becomes 170x25.
            if (size.Height < 20)
                size = new Size { Height = 20 };
            size.Width = width;
            ((ILayoutInfoSet)base.LayoutInfo).Size = size;

        }

        public override void Activate()
        {
            // Guard so that repeated Activate calls do not create and bind the child controls
            // twice.
            if (base.IsActive)
                return;

            this.CreateControls();

            base.Activate();
            // Runs after the controls and bindings exist, so the view model's initial values reach
            // them.
            InternalInit();
        }

        #endregion

        #region entity

        public IWithStatoAttuale WithStatoAttuale
        {
            get { return (IWithStatoAttuale)GetValue(StatoAttualeProperty); }
            set { base.TrySetValue(StatoAttualeProperty, value, false); }
        }


        /// <summary>
        /// Static callback for StatoAttualeProperty; it recovers the control from the sender and
        /// re-initialises its view model for the new entity.
        /// </summary>
        private static void OnEntityWithStatoAttualeChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            TMSStati statoAttualeCtrl = (TMSStati)sender;
            // Before activation the controls and bindings do not exist yet, so initialisation is
            // skipped; Activate runs it with the entity set by then.
            if (!statoAttualeCtrl.IsActive)
            {
                return;
            }

            // altrimenti faccio partire l'init
            statoAttualeCtrl.InternalInit();
        }

        /// <summary>
        /// Passes this control so the view model can initialise itself from it.
        /// </summary>
        private void InternalInit()
        {
            ((TMSStatiViewModel)this.DataContext).Initialize(this);
        }

        #endregion

        #region Notifiche argh
        /// <summary>
        /// Raises a "State" change notification on the view model of the form that contains this
        /// control. It does nothing when there is no form or when the form's DataContext is not a
        /// BaseViewModel.
        /// </summary>
        public void NotificaViewModel()
        {
            BaseForm form = base.TryGetForm(true);
            if (form == null)
            {
                return;
            }

            BaseViewModel viewModel = form.DataContext as BaseViewModel;
            if (viewModel == null)
            {
                return;
            }

            viewModel.NotifyPropertyChanged("State", false);
        }

        #endregion

        #region controls

        /// <summary>
        /// Lays out a 170x20 strip from left to right. Four 15-wide buttons sit at x 0 to 60, then
        /// a 2-wide separator at 60, a 2-high top strip and the 18-high name label from 62 to 160,
        /// a color label and a blocked icon sharing the 20x20 cell at 140, and the 10-wide menu
        /// button at 160. Each control is then bound by name to view-model commands and visibility
        /// flags.
        /// </summary>
        private void CreateControls()
        {
            TMSButton ctrlPrev = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(0, 0), new Size(15, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "left",
            };

            TMSButton ctrlNext = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(15, 0), new Size(15, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "right",
            };


            TMSButton ctrlAuthOk = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(30, 0), new Size(15, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "ok"
            };

            TMSButton ctrlAuthKo = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(45, 0), new Size(15, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "annulla2"
            };

            TMSLabel label1 = new TMSLabel()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(60, 0), new Size(2, 20)),
                BackColor = "#E3E3E3"
            };

            TMSLabel label2 = new TMSLabel()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(62, 0), new Size(98, 2)),
                BackColor = "#E3E3E3"
            };

            TMSLabel labelName = new TMSLabel()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(62, 2), new Size(98, 18)),
                BackColor = "#E3E3E3"
            };


            TMSLabel label3 = new TMSLabel()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(140, 0), new Size(20, 20)),
                BackColor = DefaultLabelColor
            };

            // Covers label3 exactly; their separate visibility bindings decide which of the two is
            // shown.
            TMSButton imgBlocked = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(140, 0), new Size(20, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "divieto_non disponibile"
            };

            TMSButton ctrlMenu = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(160, 0), new Size(10, 20)),
                Style = TMSButton.ButtonStyle.IconWithFrame,
                Image = "arrow.down"
            };

            {
                // Menu items are added in this order and later looked up by index 0 and 1, so
                // these two blocks must stay in step with the binding section at the end.
                TMSContextMenuItem menuItem = new TMSContextMenuItem();

                menuItem.Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(36254L); // Avanzamento dello Stato tramite griglia
                ctrlMenu.ContextMenu.AddMenuItem(menuItem);
            }

            {
                TMSContextMenuItem menuItem = new TMSContextMenuItem();

                menuItem.Caption = FrameworkServices.MessageComposer.GetDescriptionFromCode(55389L);// Forzatura dello Stato tramite griglia
                ctrlMenu.ContextMenu.AddMenuItem(menuItem);
            }



            this.AddControls(ctrlPrev, ctrlNext, ctrlAuthOk, ctrlAuthKo, label1, label2, labelName, label3, imgBlocked, ctrlMenu);

            this.Binder.Add(ctrlPrev, new CommandPropertyBindingConfig("ClickPrevious"));
            this.Binder.Add(ctrlNext, new CommandPropertyBindingConfig("ClickNext"));
            this.Binder.Add(ctrlAuthOk, new CommandPropertyBindingConfig("ClickAuthOK"));
            this.Binder.Add(ctrlAuthKo, new CommandPropertyBindingConfig("ClickAuthKO"));
            // labelName carries two bindings. Clicking it runs the same lookup command as the
            // first menu item, and its caption shows the ActualState description through the
            // converter of InternalActualStatePropertyBindingConfig.
            this.Binder.Add(labelName, new CommandPropertyBindingConfig("ClickMenuLookup", "CanClickMenuLookup"));
            this.Binder.Add(labelName, new InternalActualStatePropertyBindingConfig("ActualState"));

            this.Binder.Add(ctrlPrev, new VisiblePropertyBindingConfig("IsPrevVisible"));
            this.Binder.Add(ctrlNext, new VisiblePropertyBindingConfig("IsNextVisible"));

            this.Binder.Add(ctrlAuthOk, new VisiblePropertyBindingConfig("IsAuthOKVisible"));
            this.Binder.Add(ctrlAuthKo, new VisiblePropertyBindingConfig("IsAuthKOVisible"));


            // label3 starts with DefaultLabelColor; from here on, its color and visibility follow
            // the view model.
            this.Binder.Add(label3, new BackColorPropertyBindingConfig("LabelBackColor"));
            this.Binder.Add(label3, new VisiblePropertyBindingConfig("IsVisibleLabelBackColor"));

            this.Binder.Add(imgBlocked, new VisiblePropertyBindingConfig("IsImgBlockedVisible"));

            {
                // Index 0 is the first item added above and gets the same command as labelName;
                // index 1 gets ClickMenuLookupStorico.
                TMSContextMenuItem menuItem = (TMSContextMenuItem)ctrlMenu.ContextMenu.MenuItems[0];

                this.Binder.Add(menuItem, new CommandPropertyBindingConfig("ClickMenuLookup", "CanClickMenuLookup"));

                menuItem = (TMSContextMenuItem)ctrlMenu.ContextMenu.MenuItems[1];

                this.Binder.Add(menuItem, new CommandPropertyBindingConfig("ClickMenuLookupStorico", "CanClickMenuLookupStorico"));
            }
        }

        #endregion

        #region IComplexControlService Members

        /// <summary>
        /// The wrapper is created on the first request, and the same instance is returned
        /// afterwards.
        /// </summary>
        IMessageContextService IComplexControlService.GetMessageContextService()
        {
            if (_messageContext == null)
            {
                _messageContext = new WrappedMessageContextService(this);
            }
            return _messageContext;
        }

        #endregion

        #region properties

        /// <summary>
        /// Only affects label3's initial color, so it must be set before Activate.
        /// </summary>
        public String DefaultLabelColor
        {
            get { return this._defaultLabelColor; }
            set { _defaultLabelColor = value; }
        }

        /// <summary>
        /// Always reports no border, whatever the base class would return.
        /// </summary>
        public override Boolean HasBorder
        {
            get
            {
                return false;   // bordo disattivato
            }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Disposes the binder and drops it, then clears any binding on StatoAttualeProperty so the
        /// source binding to the entity is removed.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            if (this.Binder != null)
            {
                ((IDisposable)this.Binder).Dispose();
            }
            this.Binder = null;

            BindingOperations.ClearBinding(this, TMSStati.StatoAttualeProperty);
        }

        #endregion

        #region IStatiProvider Members

        /// <summary>
        /// Does nothing when an overlay is already open, no entity is set or no states are
        /// available. Otherwise it marks the default state and shows a TMSStatiOverlayPanel over
        /// the list.
        /// </summary>
        public void ShowGridProgram()
        {
            RangeValueCollection availableStates;
            if (!CanStartGridProgram(out availableStates))
            {
                return;
            }
            DecorateStates(availableStates);

            _overlayPanel = new TMSStatiOverlayPanel(availableStates, this);
            _overlayPanel.Show();
        }

        public void HideGridProgram()
        {
            if (_overlayPanel == null)
            {
                return;
            }
            // The hide runs inside the scope returned by MessageContext, which is disposed right
            // after it; the field is then cleared so ShowGridProgram can open a new overlay.
            using (this.MessageContext())
            {
                _overlayPanel.Hide();
            }
            _overlayPanel = null;
        }

        /// <summary>
        /// Returns true only with a non-null, non-empty state list; availableStates stays null when
        /// the early checks fail.
        /// </summary>
        private Boolean CanStartGridProgram(out RangeValueCollection availableStates)
        {
            availableStates = null;

            if (_overlayPanel != null)
            {
                return false;
            }
            if (this.WithStatoAttuale == null)
            {
                return false;
            }
            // Without a loaded Stato the states come from StatoManager, and the cast throws
            // InvalidCastException if the entity is not a BaseEntity.
            if (this.WithStatoAttuale.Stato == null)
            {
                // il nuovo SYNC non carica lo Stato del flusso
                // mi piglio gli stati tutti con una query
                BaseEntity entity = (BaseEntity)this.WithStatoAttuale;
                StatoManager manager = new StatoManager();
                availableStates = manager.GetAvailableStates(entity);
                return availableStates != null && availableStates.Any();
            }

            availableStates = this.WithStatoAttuale.Stato.AvailableStates;
            return availableStates != null && availableStates.Any();
        }

        /// <summary>
        /// Flags exactly one state as the default and stamps it with the validity date of the
        /// current Stato. Example: with states A, B and C and actual state B, B ends with
        /// FlgFlussoDefault 1 and DataValidita taken from Stato.Datavalidita, while A and C get 0.
        /// </summary>
        private void DecorateStates(RangeValueCollection availableStates)
        {
            if (this.WithStatoAttuale.Stato == null)
            {
                // ora è arrivata la notizia che  i dati del flusso non li trasporto, possiamo fermarci direttamente qui dentro
                // (gli stati sono ovviamente incompleti e non ci faccio nulla)
                return;
            }
            RangeValueItem actualState = WithStatoAttuale.Stato.ActualState;
            RangeValueItem defaultState;
            if (actualState != null)
            {
                // ma vale anche in questo modo
                defaultState = availableStates.SingleOrDefault(s => Object.Equals(s, actualState));
            }
            else
            {
                // lo prendo dalla configurazione dei flussi nel db (in modo ingenuo nel bridge)
                defaultState = availableStates.SingleOrDefault(s => (s as RangeValueState).FlgFlussoDefault > 0);
            }
            // When no default is found, a warning is logged and every flag is left as it came.
            if (defaultState == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Cannot find default state in available states");
                }
                return;
            }
            foreach (RangeValueItem state in availableStates)
            {
                RangeValueState s = (RangeValueState)state;
                if (!Object.Equals(state, defaultState))
                {
                    s.FlgFlussoDefault = 0;
                    continue;
                }
                s.FlgFlussoDefault = 1;
                s.DataValidita = this.WithStatoAttuale.Stato.Datavalidita;
                continue;
            }
        }
        #endregion

        #region program launcher

        /// <summary>
        /// Starts a program with the entity Guid serialised to JSON as its "json" parameter and
        /// this control's Id as the correlation id. It needs WithStatoAttuale to be set and Host to
        /// implement IControllerFactory.
        /// </summary>
        public void StartStoricoGridProgram()
        {
            StartProgramInfo info = new StartProgramInfo("5041", true);
            String json = Utils.ToJSON(WithStatoAttuale.Guid, true);
            info.AddParam("json", json);
            info.CorrelationId = this.Id.ToString();
            ((ICanHandleGestioniCollegate)((IControllerFactory)Host).CreateController(this)).StartProgram(info);
        }

        #endregion

        #region programma stati

        /// <summary>
        /// Both ids must be positive. The state is loaded by id and stamped with the given date,
        /// the overlay is closed, and the state becomes the view model's ActualState, which updates
        /// the name label's caption through its binding.
        /// </summary>
        public void SelectState(Int16 idFlusso, Int16 idStato, DateTime date)
        {
            if (idFlusso <= 0)
            {
                throw new ArgumentOutOfRangeException("'idFlusso' must be positive");
            }
            if (idStato <= 0)
            {
                throw new ArgumentOutOfRangeException("'idStato' must be positive");
            }
            StatoManager manager = new StatoManager();
            RangeValueState state = manager.GetActualState(idFlusso, idStato, null);
            if ((RangeValueItem)state == null)
            {
                // An unknown id pair raises an error instead of clearing the current state.
                throw new InvalidOperationException(String.Format("State with id {0} is NULL. This should never happen!", idStato));
            }

            state.DataValidita = date;
            HideGridProgram();
            ((TMSStatiViewModel)DataContext).ActualState = state;
        }

        #endregion
    }
}
