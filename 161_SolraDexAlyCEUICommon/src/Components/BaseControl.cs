/*
 * Extends the base component with shortcut management, message routing and access to session data.
 * Shortcuts are kept in a private list: AddShortcut rejects keyless or duplicate entries,
 * non-private ones pass between controls through the ExternalShortcuts and AddExternalShortcuts
 * pair, and disposal disposes and clears them. Messages go to a complex control's own service, to
 * the form's message context, or straight to the host when no form exists. Session properties and
 * descriptor lookups read FrameworkServices, which every control shares.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Data;
using System.Windows.Input;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Common.ViewModels.Forms.Edit;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Components
{
    /// <summary>
    /// Elemento di base dell'interfaccia grafica
    /// </summary>
    public abstract class BaseControl : BaseComponent, IWithClientRepresentation,
                                                ISessionDataProvider,
                                                IMessageContextService,
                                                ICanProvideExternalShortcuts,
                                                ICanHandleExternalShortcuts
    {
        #region public properties
        /// <summary>
        /// Free slot for caller data; nothing here reads it.
        /// </summary>
        public object Tag { get; set; }
        #endregion

        #region public methods
        /// <summary>
        /// For callers that have no id of their own: a new Guid is generated, so each call gives
        /// the control a different Id.
        /// </summary>
        protected internal virtual void Init(IComponentHost host)
        {
            Init(Guid.NewGuid(), host);
        }

        public virtual void LayoutComputed()
        {
            if (Logger.IsTraceEnabled()) Logger.Trace("LayoutComputed: '{0}'", Id);
        }
        #endregion

        #region client representation
        /// <summary>
        /// Explicit implementation; this class only stores the flag.
        /// </summary>
        bool IWithClientRepresentation.ExistsOnClient { get; set; }
        #endregion

        #region message context service
        /// <summary>
        /// Without a form the answer is true; otherwise the form decides.
        /// </summary>
        bool IMessageContextService.HasMessageContext()
        {
            IMessageContextService messageContextService = TryGetForm();
            return (messageContextService == null) || (messageContextService.HasMessageContext());
        }

        /// <summary>
        /// Resolution order: a control that is also an IComplexControlService delegates to the
        /// service it returns. Otherwise the form's context is used. Only when there is no form is
        /// a NoMessageContext created.
        /// </summary>
        public virtual IMessageContext MessageContext()
        {
            var complexControlService = this as IComplexControlService;
            if (complexControlService != null)
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("IComplexControlService detected: MessageContext delegated to explicit 'IMessageContextService' implementation");
                return complexControlService.GetMessageContextService().MessageContext();
            }

            IMessageContextService form = TryGetForm();
            if (form == null)
            {
                return new NoMessageContext(this);
            }
            return form.MessageContext();
        }

        /// <summary>
        /// Fallback context that sends each added message straight to the host instead of
        /// collecting it; its Dispose does nothing.
        /// </summary>
        private class NoMessageContext : IMessageContext, IDisposable
        {
            private readonly BaseControl _control;

            public NoMessageContext(BaseControl control)
            {
                _control = control;
            }

            public void Add(ProteoMessage msg)
            {
                _control.Host.SendMessage(msg);
            }

            public void Dispose()
            {
            }
        }
        #endregion

        #region shortcuts
        #region private fields
        private readonly IList<BaseShortcut> _shortcuts = new List<BaseShortcut>();
        #endregion

        #region protected methods
        /// <summary>
        /// Validates the argument, copies the operation state, then checks for duplicates against
        /// the stored list. List.Contains uses the overridden Equals of BaseShortcut, so a
        /// duplicate is any shortcut with equal Key and Modifiers; its Visibility and Action do not
        /// matter. A duplicate in Form scope is ignored and the argument is returned, while the
        /// list keeps the earlier instance. Any other duplicate throws ArgumentException. Example:
        /// adding Ctrl+F5 twice throws unless the second one has Form visibility.
        /// </summary>
        protected internal BaseShortcut AddShortcut(BaseShortcut shortcut)
        {
            if (shortcut == null)
            {
                throw new ArgumentNullException("shortcut");
            }

            if (shortcut.Key == Key.None)
            {
                throw new ArgumentException("Key.None unsupported", "shortcut");
            }

            // This runs before the duplicate check, so even a shortcut that is then ignored or
            // rejected receives this control's operation state.
            var isInOperation = this as ISupportsOperation;
            if (isInOperation != null)
            {
                // trasferisco lo stato di In Operation di questo controllo alla shortcut... 
                shortcut.IsShortcutInOperation = isInOperation.IsOperation;
            }

            if (_shortcuts.Contains(shortcut))
            {
                if (shortcut.Visibility == BaseShortcut.Scope.Form)
                {
                    // evita eccezioni, ad esempio per i GlobalActionShortcut
                    if (Logger.IsDebugEnabled()) Logger.Debug("global shortcut '{0}' already found: add ignored", shortcut);
                    return shortcut;
                }
                throw new ArgumentException(string.Format("Shortcut '{0}' already defined", shortcut), "shortcut");
            }

            _shortcuts.Add(shortcut);
            return shortcut;
        }
        #endregion

        #region public properties
        /// <summary>
        /// A read-only wrapper over the live list: shortcuts added later show through it, but
        /// callers cannot add through it.
        /// </summary>
        public IEnumerable<BaseShortcut> Shortcuts
        {
            get { return new System.Collections.ObjectModel.ReadOnlyCollection<BaseShortcut>(_shortcuts); }
        }
        #endregion

        #region ICanProvideExternalShortcuts implementation
        IEnumerable<BaseShortcut> ICanProvideExternalShortcuts.ExternalShortcuts
        {
            get { return CreateExternalShortcuts(); }
        }

        /// <summary>
        /// Lazily yields only non-private shortcuts. Visibility starts as Internal, so a shortcut
        /// must be given another scope through With before it is shared.
        /// </summary>
        protected virtual IEnumerable<BaseShortcut> CreateExternalShortcuts()
        {
            foreach (var shortcut in Shortcuts)
            {
                if (shortcut.IsPrivate) continue;

                yield return shortcut;
            }
        }
        #endregion

        #region ICanHandleExternalShortcuts
        public void AddExternalShortcuts(IEnumerable<BaseShortcut> externalShortcuts)
        {
            InternalAddExternalShortcuts(externalShortcuts);
        }

        /// <summary>
        /// Null input adds nothing. Private shortcuts are skipped with a warning, and each other
        /// one goes through AddShortcut. A duplicate outside Form scope therefore throws partway
        /// through and leaves the earlier ones added.
        /// </summary>
        protected virtual void InternalAddExternalShortcuts(IEnumerable<BaseShortcut> externalShortcuts)
        {
            if (externalShortcuts == null)
            {
                return;
            }

            foreach (var shortcut in externalShortcuts)
            {
                if (shortcut.IsPrivate)
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("AddExternalShortcuts => Shortcut '{0}' ignored: private", shortcut);
                    continue;
                }

                AddShortcut(shortcut);
            }
        }
        #endregion

        /// <summary>
        /// Sets the flag on every stored shortcut, including ones received from other controls.
        /// </summary>
        protected void SetShortcutsOperationStatus(bool status)
        {
            foreach (var shortcut in _shortcuts)
            {
                shortcut.IsShortcutInOperation = status;
            }
        }
        #endregion

        #region session data
        /// <summary>
        /// These properties read FrameworkServices on every access and cache nothing, so all
        /// controls see the same current session values.
        /// </summary>
        public ISession Session
        {
            get { return FrameworkServices.Session; }
        }

        public IUserAccount UserAccount
        {
            get { return FrameworkServices.SessionData.UserAccount; }
        }

        public int IdAziendaCorrente
        {
            get { return FrameworkServices.SessionData.IdAziendaCorrente; }
        }

        public IAziendaContract AziendaCorrente
        {
            get { return FrameworkServices.SessionData.AziendaCorrente; }
        }

        public IGruppoPDCContract GruppoPianoDeiConti
        {
            get { return FrameworkServices.SessionData.GruppoPianoDeiConti; }
        }

        public IParametroMagazzinoContract ParametriMagazzino
        {
            get { return FrameworkServices.SessionData.ParametriMagazzino; }
        }

        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo
        {
            get { return FrameworkServices.SessionData.ConfigurazioniArticolo; }
        }

        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante
        {
            get { return FrameworkServices.SessionData.ConfigurazioniVariante; }
        }

        public SolraDex.AlyCE.Shared.Contracts.Configurations.ISessionStorage Storage
        {
            get { return FrameworkServices.SessionData.Storage; }
        }
        #endregion

        #region services for derived controls
        /// <summary>
        /// Each lookup rejects a null or empty name with ArgumentNullException before it calls the
        /// descriptor provider.
        /// </summary>
        protected RangeValuesList GetRangeValues(string indicatorName)
        {
            if (string.IsNullOrEmpty(indicatorName))
            {
                throw new ArgumentNullException("indicatorName");
            }

            return new RangeValuesList(FrameworkServices.DescriptorProvider.GetRangeValueCollection(indicatorName));
        }

        protected IEntityDescriptor FindDescriptorsFromRootEntityName(string rootEntityName)
        {
            if (string.IsNullOrEmpty(rootEntityName))
            {
                throw new ArgumentNullException("rootEntityName");
            }

            return FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(rootEntityName);
        }

        protected IEntityDescriptor FindDescriptorsFromEntityName(string entityName)
        {
            if (string.IsNullOrEmpty(entityName))
            {
                throw new ArgumentNullException("entityName");
            }

            return FrameworkServices.DescriptorProvider.FindDescriptorsFromEntityName(entityName);
        }

        protected IBizDescriptor FindDescriptorsFromBizName(string bizName)
        {
            if (string.IsNullOrEmpty(bizName))
            {
                throw new ArgumentNullException("bizName");
            }

            return FrameworkServices.DescriptorProvider.FindDescriptorsFromBizName(bizName);
        }

        /// <summary>
        /// Turns a message code and its format arguments into text through the framework message
        /// composer.
        /// </summary>
        protected string GetString(long code, params string[] args)
        {
            return ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(code, args);
        }

        /// <summary>
        /// For each component the form reports as dirty, reads the binding on its Value property
        /// and has the view model raise a change notification for that binding's path. Returns
        /// without doing anything when there is no form or the form's DataContext is not a
        /// BaseViewModel. Each reported component must be a BaseValueControl, because the foreach
        /// cast throws otherwise; controls without a Value binding are skipped.
        /// </summary>
        protected static void CheckAndRestoreDirtyControls(BaseComponent root)
        {
            if (root == null)
            {
                throw new ArgumentNullException("root");
            }

            var form = root.TryGetForm();
            if (form == null)
            {
                return;
            }

            var viewModel = form.DataContext as BaseViewModel;
            if (viewModel == null)
            {
                return;
            }

            var dirtyControls = ((IDirtyService)form).GetComponentsInDirtyState();
            foreach (BaseValueControl control in dirtyControls)
            {
                var dp = BaseValueControl.ValueProperty;
                var binding = BindingOperations.GetBinding(control, dp);
                if (binding != null)
                {
                    var path = binding.Path;
                    viewModel.NotifyPropertyChanged(path.Path, false);
                }
            }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Runs the base cleanup first, then disposes each shortcut, which drops its Action. The
        /// list is emptied only after the loop, because clearing it during enumeration would break
        /// the iteration.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            // ***WARNING***
            // Lista di shortcut viene pulita subito dopo

            foreach (var shortcut in Shortcuts)
            {
                shortcut.Dispose();
            }
            _shortcuts.Clear();
        }
        #endregion
    }
}
