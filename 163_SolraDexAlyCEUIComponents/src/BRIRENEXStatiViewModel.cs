/*
 * Drives a state-flow control: it shows an entity's current state, moves it through an ordered
 * list of available states, and opens or closes a state lookup grid and a history grid through an
 * IStatiProvider. Initialize hooks the provider's IWithStatoAttuale, and SetStatoAttuale in turn
 * hooks its current IStatoAttualeInfo. Model events therefore flow into ActualState and
 * AvailableStates, and every switch unhooks the old handlers first. Setting ActualState raises
 * notifications for all dependent button, image and colour properties, then writes the state back
 * to the entity. It does this either by initializing a new state through StatoManager or by
 * calling SetFlussoStato. The navigation methods choose the target by position in AvailableStates
 * and by IndTipoStato.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.UI.Common.Annotations;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using System.Windows.Media;
using SolraDex.AlyCE.UI.Common.Providers;
using System.Windows.Threading;
using SolraDex.AlyCE.Dal.Models;

namespace SolraDex.AlyCE.UI.Components
{
    internal class BRIRENEXStatiViewModel : BaseComplexControlViewModel
    {
        /// <summary>
        /// Keys into a selected lookup row's content dictionary; SelectState reads the flow id,
        /// state id and validation date by these names.
        /// </summary>
        internal const string IdStatoColName = "idStatoColName";
        internal const string IdFlussoColName = "idFlussoColName";
        internal const string FlussoColName = "flussoColName";
        internal const string DescriptionColName = "descriptionColName";
        internal const string ColorColName = "colorColName";
        internal const string ValidationDateColName = "validationDateColName";
        internal const string FlgStatoDefColName = "flgStatoDefColName";
        internal const string FlgFlussoDefColName = "flgFlussoDefColName";

        private readonly StatoManager _manager;
        private IStatiProvider _provider;

        private IWithStatoAttuale _withStatoAttuale;
        private IStatoAttualeInfo _statoAttuale;
        private RangeValueItem _actualState;
        private RangeValueCollection _availableStates;
        private IRow _rowSelected;
        private ICellEdit _cellEdited;
        
        /// <summary>
        /// A StatoManager is created per view model; the provider is supplied later through
        /// Initialize.
        /// </summary>
        public BRIRENEXStatiViewModel(IComplexControlService service): base(service)
        {
            if (service == null)
                throw new ArgumentNullException("service");

            _manager = new StatoManager();
        }
        /// <summary>
        /// May be called again with another provider. The old grid is hidden and the old handler
        /// removed first, so events from the previous entity no longer reach this view model.
        /// </summary>
        public void Initialize(IStatiProvider provider)
        {
            if (provider == null)
                throw new ArgumentNullException("provider");

            // Chiude eventuali vecchie GridStati ancora aperte
            if (_provider != null)
                _provider.HideGridProgram();

            if (_withStatoAttuale != null)
                _withStatoAttuale.OnStatoAttualePropertyChanged -=
                    OnStatoAttualePropertyChangedEventHandler;

            _provider = provider;
            _withStatoAttuale = (_provider != null) ? _provider.WithStatoAttuale : null;
            // Loading the current state before subscribing fills the control once, even if no
            // change event ever arrives.
            SetStatoAttuale((_withStatoAttuale != null) ? _withStatoAttuale.Stato : null);

            if (_withStatoAttuale != null)
                _withStatoAttuale.OnStatoAttualePropertyChanged +=
                    OnStatoAttualePropertyChangedEventHandler;
        }
        #region Those are the handlers invoked by the model

        /// <summary>
        /// Raised when the entity's whole state object is replaced, so the view model rewires
        /// itself to the new object.
        /// </summary>
        void OnStatoAttualePropertyChangedEventHandler(object sender,
            StatoAttualeEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");

            // Chiude eventuali GridStati ancora aperte
            if (_provider != null)
                _provider.HideGridProgram();

            // Set the actual state
            SetStatoAttuale(args.StatoAttuale);
        }

        /// <summary>
        /// The model changed the current state. Assigning through the property raises the UI
        /// notifications.
        /// </summary>
        void OnActualStatePropertyChangedEventHandler(object sender,
            ActualStateEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");

            // Chiude eventuali GridStati ancora aperte
            if (_provider != null)
                _provider.HideGridProgram();

            ActualState = args.ActualState;
        }

        void OnAvailableStatesPropertyChangedEventHandler(object sender,
            AvailableStatesEventArgs args)
        {
            if (args == null)
                throw new ArgumentNullException("args");

            // Chiude eventuali GridStati ancora aperte
            if (_provider != null)
                _provider.HideGridProgram();

            AvailableStates = args.AvailableStates;
        }

        /// <summary>
        /// Unhooking the old object before hooking the new one keeps each handler attached exactly
        /// once. A null argument clears both values.
        /// </summary>
        void SetStatoAttuale(IStatoAttualeInfo statoAttuale)
        {
            if (_statoAttuale != null)
            {
                _statoAttuale.OnActualStatePropertyChanged -=
                    OnActualStatePropertyChangedEventHandler;
                _statoAttuale.OnAvailableStatesPropertyChanged -=
                    OnAvailableStatesPropertyChangedEventHandler;
            }

            _statoAttuale = statoAttuale;

            var actualState = (_statoAttuale != null)
                ? _statoAttuale.ActualState : null;
            var availableStates = (_statoAttuale != null)
                ? _statoAttuale.AvailableStates : null;

            // Imposta nuovamente i valori del nuovo statoattuale
            ActualState = actualState;
            AvailableStates = availableStates;

            if (_statoAttuale != null)
            {
                _statoAttuale.OnActualStatePropertyChanged +=
                    OnActualStatePropertyChangedEventHandler;
                _statoAttuale.OnAvailableStatesPropertyChanged +=
                    OnAvailableStatesPropertyChangedEventHandler;
            }
        }

        #endregion

        #region State handling methods

        /// <summary>
        /// A positive id that StatoManager returns from the history for the entity's Guid takes
        /// priority over the list position. Otherwise the method steps one position back. Example:
        /// list [A, B, C] with the current state C and no history id gives B.
        /// </summary>
        public void ClickPrevious()
        {
            if (AvailableStates == null || AvailableStates.Any() == false)
                return;

            // Identifica se è stato inserito dal db stato precedente dalla sola visualizzazione
            short idStato = _manager.GetPreviousStatoFromStorico(_provider.WithStatoAttuale.Guid);
            if (idStato > 0)
            {
                // States are matched by their Code as text, so id 5 matches Code "5".
                // SingleOrDefault also throws if two states share that code.
                var previousState = AvailableStates.SingleOrDefault(x => x.Code.Equals(Convert.ToString(idStato)));
                if (previousState == null)
                    throw new InvalidOperationException(string.Format("This should never happen. NEXT state with ID {0} not found in AvailableStates.", idStato));

                ActualState = previousState;
            }
            else
            {
                var index = AvailableStates.IndexOf(ActualState);
                if (index < 0)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        string message = string.Format("Try to set a PREV state but " +
                            "ActualState is not present in AvailableStates");
                        Logger.Warn(message);
                    }

                    return;
                }

                if (index == 0)
                {                    
                    return; // è già al primo stato
                }

                ActualState = AvailableStates[index - 1];
            }
            
        }
        /// <summary>
        /// Picks the first state after the current position whose IndTipoStato is not 3, so such
        /// states are skipped. Example: [A(0), B(3), C(1)] with the current state A gives C. If no
        /// state qualifies, ActualState becomes null. Every item must be a RangeValueState, or Cast
        /// throws.
        /// </summary>
        public void ClickNext()
        {
            if (AvailableStates == null || AvailableStates.Any() == false)
                return;
            var index = AvailableStates.IndexOf(ActualState);
            if (index < 0)
            {
                if (Logger.IsWarnEnabled())
                {
                    string message = string.Format("Try to set a NEXT state but " +
                        "ActualState is not present in AvailableStates");
                    Logger.Warn(message);
                }

                return;
            }

            var nextState = AvailableStates.Cast<RangeValueState>()
                .FirstOrDefault(x => (x.IndTipoStato != 3 && AvailableStates.IndexOf(x) > index));
            ActualState = nextState;
        }
        /// <summary>
        /// Targets the first later state whose IndTipoStato is 1 or 2. It is null if none follows.
        /// </summary>
        public void ClickAuthOK()
        {
            if (AvailableStates == null || AvailableStates.Any() == false)
                return;
            var index = AvailableStates.IndexOf(ActualState);
            if (index < 0)
            {
                if (Logger.IsWarnEnabled())
                {
                    string message = string.Format("Try to set a AuthOK state but " +
                        "ActualState is not present in AvailableStates");
                    Logger.Warn(message);
                }

                return;
            }
            var nextState = AvailableStates.Cast<RangeValueState>()
                .FirstOrDefault(x => ((x.IndTipoStato == 1 ||
                    x.IndTipoStato == 2) &&
                    AvailableStates.IndexOf(x) > index));
            ActualState = nextState;
        }
        /// <summary>
        /// Targets the first later state of type Rifiuta. It is null if none follows.
        /// </summary>
        public void ClickAuthKO()
        {
            if (AvailableStates == null || AvailableStates.Any() == false)
                return;
            var index = AvailableStates.IndexOf(ActualState);
            if (index < 0)
            {
                if (Logger.IsWarnEnabled())
                {
                    string message = string.Format("Try to set a AuthKO state but " +
                        "ActualState is not present in AvailableStates");
                    Logger.Warn(message);
                }

                return;
            }

            var nextState = AvailableStates.Cast<RangeValueState>()
                .FirstOrDefault(x => x.IndTipoStato == RangeValueState.TipoStatoDecision.Rifiuta &&
                        AvailableStates.IndexOf(x) > index);
            ActualState = nextState;
        }

        #endregion

        #region Public properties

        /// <summary>
        /// True only when the current state is found at a position after the first one. The history
        /// id that ClickPrevious consults is not read here.
        /// </summary>
        public bool IsPrevVisible
        {
            get
            {
                if (AvailableStates == null || AvailableStates.Any() == false)
                    return false;

                var index = AvailableStates.IndexOf(ActualState);
                if (index <= 0)
                    return false;

                if (index == 0)
                    return false;

                return true;
            }
        }
        /// <summary>
        /// Hidden on decision states, where only the AuthOK/AuthKO properties can be true. Also
        /// hidden when the current state is the last one or is not in the list.
        /// </summary>
        public bool IsNextVisible
        {
            get
            {
                if (IsDecision)
                    return false;
                if (AvailableStates == null || AvailableStates.Any() == false)
                    return false;
                var index = AvailableStates.IndexOf(ActualState);
                if (index < 0 || index == (AvailableStates.Count - 1))
                    return false;
                
                return true;
            }
        }
        public bool IsAuthOKVisible
        {
            get
            {
                if (!IsDecision)
                    return false;
                if (AvailableStates == null || AvailableStates.Any() == false)
                    return false;
                var index = AvailableStates.IndexOf(ActualState);
                if (index < 0)
                    return false;
                // Compares Seq values rather than list positions. It is true if any state with a
                // higher Seq is not of type Rifiuta.
                var actual = (RangeValueState)AvailableStates[index];
                var result = AvailableStates.Cast<RangeValueState>().FirstOrDefault(
                    r => r.Seq > actual.Seq &&
                    r.IndTipoStato != RangeValueState.TipoStatoDecision.Rifiuta);
                return result != null;
            }
        }
        public bool IsAuthKOVisible
        {
            get
            {
                if (!IsDecision)
                    return false;
                if (AvailableStates == null || AvailableStates.Any() == false)
                    return false;
                var index = AvailableStates.IndexOf(ActualState);
                if (index < 0)
                    return false;
                // Looks for a Rifiuta state anywhere in the list, whatever the current position.
                var result = AvailableStates.Cast<RangeValueState>().FirstOrDefault(
                    r => r.IndTipoStato == RangeValueState.TipoStatoDecision.Rifiuta);
                return result != null;
            }
        }
        public bool IsImgBlockedVisible
        {
            get
            {
                if (ActualState == null)
                    return false;

                // Code must be numeric text in Int16 range, or Convert.ToInt16 throws.
                short idStato = Convert.ToInt16(ActualState.Code);
                return _manager.IsStatoBloccato(idStato);
            }
        }

        public RangeValueItem ActualState
        {
            get
            {
                return _actualState;
            }
            // Returns early only when the item is equal and CheckFlussoDataValidita also returns
            // true for the old and new values. Otherwise notifications are raised and the value is
            // persisted.
            internal set
            {
                if (Equals(_actualState, value) &&  RangeValueState.CheckFlussoDataValidita(_actualState, value))
                    return;

                _actualState = value;

                // The scope wraps every property whose getter reads ActualState. A new getter that
                // depends on it must be added here, or the view will not refresh.
                using (MessageContext())
                {
                    NotifyPropertyChanged("ActualState");
                    NotifyPropertyChanged("IsDecision");
                    NotifyPropertyChanged("IsPrevVisible");
                    NotifyPropertyChanged("IsNextVisible");
                    NotifyPropertyChanged("IsAuthOKVisible");
                    NotifyPropertyChanged("IsAuthKOVisible");

                    NotifyPropertyChanged("IsImgBlockedVisible");
                    NotifyPropertyChanged("LabelBackColor");
                    NotifyPropertyChanged("IsVisibleLabelBackColor");
                }

                if (_provider == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        string message = "This should never happen: 'provider' null";
                        Logger.Warn(message);
                    }
                    return;
                }

                var statoAttuale = (_provider.WithStatoAttuale != null)
                    ? _provider.WithStatoAttuale.Stato : null;
                // The entity has no state object yet, so the chosen state is used to create one
                // through StatoManager. A null choice is not persisted. This path needs the value
                // to be a RangeValueState and WithStatoAttuale to be a BaseEntity, otherwise the
                // casts throw.
                if (statoAttuale == null)
                {
                    if (value == null)
                        return;

                    var rangeValue = (RangeValueState) _actualState;
                    var entity = (BaseEntity) _provider.WithStatoAttuale;
                    // The validation date falls back to today when the state carries none.
                    // Example: DataValidita null gives DateTime.Today.
                    DateTime dataValidita = DateTime.Today;
                    if (rangeValue.DataValidita != null)
                    {
                        if (rangeValue.DataValidita.HasValue)
                            dataValidita = rangeValue.DataValidita.Value;
                    }

                    bool res = _manager.InitializeStatoAttuale(entity,
                        Convert.ToInt16(rangeValue.Code), rangeValue.IdFlusso, dataValidita);

                    if (res)
                    {
                        // Notifica al ViewModel di riferimento l'aggiornamento del flusso stati
                        _provider.NotificaViewModel();
                    }
                    else if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Error initialize stato {0} e flusso {1} to entity {2}",
                                           rangeValue.Code, rangeValue.IdFlusso, entity);
                    }

                    return;
                }

                // On success the provider tells the owning view model that the state flow changed.
                // On failure a warning is logged and the new value stays displayed.
                if (statoAttuale.SetFlussoStato(ActualState))
                {
                    // Notifica al ViewModel di riferimento l'aggiornamento del flusso stati
                    _provider.NotificaViewModel();
                }
                else if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Error setting stato {0} to entity {1}",
                        ActualState, _provider.WithStatoAttuale);
                }
            }
        }
        public bool IsDecision
        {
            get
            {
                if (ActualState == null)
                    return false;

                // Only the Decision type counts. The cast requires a RangeValueState.
                return ((RangeValueState)ActualState).IndTipoStato == RangeValueState.TipoStatoDecision.Decision;
            }
        }
        public RangeValueCollection AvailableStates
        {
            get
            {
                return _availableStates;
            }
            // Only the list and the button visibilities are re-raised. Properties that depend only
            // on ActualState are not.
            internal set
            {
                if (Equals(_availableStates, value))
                    return;

                _availableStates = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("AvailableStates");
                    NotifyPropertyChanged("IsPrevVisible");
                    NotifyPropertyChanged("IsNextVisible");
                    NotifyPropertyChanged("IsAuthOKVisible");
                    NotifyPropertyChanged("IsAuthKOVisible");
                }
            }
        }

        /// <summary>
        /// Returns null without a provider. It returns the provider's default colour when there is
        /// no state or the state's Color is zero or negative, and otherwise converts Color to hex.
        /// </summary>
        public string LabelBackColor
        {
            get
            {
                if (_provider == null)
                    return null;
                if (ActualState == null)
                    return _provider.DefaultLabelColor;
                var color = ((RangeValueState)ActualState).Color;
                if (color <= 0)
                    return _provider.DefaultLabelColor;
                return Utils.ColorToHexConverter(color);
            }
        }

        public bool IsVisibleLabelBackColor
        {
            get
            {
                if (ActualState == null)
                    return false;
                return true;
            }
        }

        #endregion
        #region The command handlers

        /// <summary>
        /// Assumes a provider is set; CanClickMenuLookup reports whether it is.
        /// </summary>
        public void ClickMenuLookup()
        {
            _provider.ShowGridProgram();
        }

        public void ClickMenuLookupStorico()
        {
            _provider.StartStoricoGridProgram();
        }

        public bool CanClickMenuLookup()
        {
            return _provider != null;
        }

        /// <summary>
        /// The history needs a provider and an entity with a non-empty Guid, which is the same Guid
        /// passed to the history lookup in ClickPrevious.
        /// </summary>
        public bool CanClickMenuLookupStorico()
        {
            if (_provider == null)
                return false;

            if (_provider.WithStatoAttuale == null || _provider.WithStatoAttuale.Guid == Guid.Empty)
                return false;

            return true;
        }
        #endregion
        #region GridSended

        public IRow RowSelected
        {
            get
            {
                return _rowSelected;
            }
            set
            {
                if (Equals(_rowSelected, value))
                    return;

                using (MessageContext())
                {
                    _rowSelected = value;
                    NotifyPropertyChanged("RowSelected");
                }
            }
        }
        public ICellEdit CellEdited
        {
            get
            {
                return _cellEdited;
            }
            // Text that is missing or not a date is replaced in the cell by today's short date
            // before it is stored. Example: "abc" becomes today's date string.
            set
            {
                if (Equals(_cellEdited, value))
                    return;

                if (value != null && !IsValidDate(value.Value))
                    value.Value = DateTime.Today.ToShortDateString();

                _cellEdited = value;
                NotifyPropertyChanged("CellEdited");
            }
        }
        /// <summary>
        /// Parses with the current culture. A non-null value that is not a string throws on the
        /// cast.
        /// </summary>
        private bool IsValidDate(object dateValue)
        {
            if (dateValue == null)
                return false;

            DateTime test;
            if (!DateTime.TryParse((string)dateValue, out test))
                return false;

            return true;
        }
        public void SelectState()
        {
            if (_rowSelected == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    string message = "This should never happen: 'rowSelected' NULL'";
                    Logger.Warn(message);
                }
                return;
            }

            if (CanSelectState() == false)
                return;

            // Row content must be a dictionary holding the column keys above. The ids must fit in
            // Int16, and a missing validation date means today.
            var transformed = (Dictionary<string, object>)_rowSelected.GetContent();
            var idFlusso = Convert.ToInt16(transformed[IdFlussoColName]);
            var idStato = Convert.ToInt16(transformed[IdStatoColName]);
            var objData = transformed[ValidationDateColName];
            DateTime dataValidita = objData == null ? DateTime.Today : Convert.ToDateTime(objData);
            _provider.SelectState(idFlusso, idStato, dataValidita);            
        }
        public bool CanSelectState()
        {
            // Grouping rows are rejected, so only a real state row can be chosen.
            return _provider != null && _rowSelected != null
                && _rowSelected.IsGrouping() == false;
        }
        public void CloseGridForm()
        {
            _provider.HideGridProgram();
        }
        public bool CanCloseGridForm()
        {
            return _provider != null;
        }
        #endregion
    }
}
