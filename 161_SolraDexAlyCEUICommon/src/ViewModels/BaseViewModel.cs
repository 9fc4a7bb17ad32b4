using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Principal;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.IO;
using SolraDex.AlyCE.UI.Common.Extensibility;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Tracing;
using IMessageComposer = SolraDex.AlyCE.Common.Messages.IMessageComposer;

namespace SolraDex.AlyCE.UI.Common.ViewModels
{
    /// <summary>
    /// base viewmodel.
    /// </summary>
    /// <see cref="IDisposable"/>
    public abstract class BaseViewModel : 
        INotifyPropertyChanged, 
        INotifyCollectionChanged, 
        IDataErrorInfo,
        ISessionDataProvider,
        ICanHandleMessageContext,
        IStartProgramService,
        IDisposable
    {
        /// <summary>
        /// Required by the constructor; a null service throws there, so later uses of this field
        /// need no null check.
        /// </summary>
        private readonly IUIService _uiService;
        private readonly ExtensionDataContainer _extensionInfo;

        private bool _exportConfirmed;
        private bool _disposed;

        /// <summary>
        /// costruttore.
        /// </summary>
        /// <param name="uiService">the UI service.</param>
        /// <exception cref="ArgumentNullException">if parameter <paramref name="uiService"/> is null.</exception>
        protected BaseViewModel(IUIService uiService)
        {
            if (uiService == null)
                throw new ArgumentNullException("uiService");

            _uiService = uiService;
            // Built after _uiService is assigned, so the container receives a view model that
            // already has its UI service.
            _extensionInfo = new ExtensionDataContainer(this);
        }

        /// <summary>
        /// extension info in c# code.
        /// </summary>
        public virtual IExtension ExtensionInfo
        {
            get { return _extensionInfo; }
        }

        /// <summary>
        /// imposta il fuoco su un controllo in base al membro (proprietà o filed) referenziato.
        /// </summary>
        /// <param name="memberInfo">i dati sul membro referenziato (property/field).</param>
        protected void SetFocus(MemberInfo memberInfo)
        {
            // Only the member's name is passed on, so the focus key is the bare property or field
            // name.
            SetFocus(memberInfo.Name);
        }

        /// <summary>
        /// imposta il fuoco in base al <paramref name="key"/>.
        /// </summary>
        /// <param name="key">la chiave.</param>
        protected void SetFocus(string key)
        {
            // Whatever TrySetFocus returns is discarded here.
            _uiService.TrySetFocus(key);
        }

        #region Message Boxes

        /// <summary>
        /// mostra una message box con messaggio di tipo "info".
        /// </summary>
        /// <param name="messageId">id del messaggio.</param>
        /// <param name="args">eventuali placeholders.</param>
        public void InfoMessage(long messageId, params string[] args)
        {
            MessageBox((long)MessageCodesUI.Info, messageId, TMSMessageBox.Style.Information, args);
        }

        /// <summary>
        /// mostra una message box con messaggio di tipo "warning".
        /// </summary>
        /// <param name="messageId">id del messaggio.</param>
        /// <param name="args">eventuali placeholders.</param>
        public void WarnMessage(long messageId, params string[] args)
        {
            MessageBox((long)MessageCodesUI.Warning, messageId, TMSMessageBox.Style.Exclamation, args);
        }

        /// <summary>
        /// mostra una message box di tipo "error".
        /// </summary>
        /// <param name="ex">eccezione da mostrare.</param>
        /// <exception cref="ArgumentNullException">se <paramref name="ex"/> è <see langword="null"/>.</exception>
        public void ErrorMessage(Exception ex)
        {
            if (ex == null)
                throw new ArgumentNullException("ex");

            MessageBox(ex);
        }

        /// <summary>
        /// mostra una message box per un'eccezione.
        /// </summary>
        /// <param name="ex">l'eccezione.</param>
        public void MessageBox(Exception ex)
        {
            if (ex == null)
                throw new ArgumentNullException("ex");

            var title = GetString((long)MessageCodesUI.Error);

            // Only one level of inner exception is shown, appended as is: message "A" with inner
            // message "B" gives "AB". Deeper inner exceptions are not shown.
            string message = ex.Message;

            // concateno il messaggio dell'inner
            if (ex.InnerException != null)
                message += ex.InnerException.Message;

            // mostro il messaggio d'errore nella msgbox
            _uiService.ShowMessageBox(title, message, TMSMessageBox.Style.Critical, e => {});

            // mostro il messaggio d'errore nell'apposita status bar
            _uiService.ShowStatusBar(message);
        }

        /// <summary>
        /// mostra una messagebox.
        /// </summary>
        /// <param name="titleId">id del messaggio del titolo.</param>
        /// <param name="messageId">id del messaggio da mostrare.</param>
        /// <param name="style">lo stile della message box.</param>
        /// <param name="args">eventuali argomenti del messaggio (eventuali placeholders {..})</param>
        public void MessageBox(long titleId, long messageId, TMSMessageBox.Style style, params string[] args)
        {
            // Overload for callers that don't need the pressed button; the no-op callback keeps
            // one code path.
            MessageBox(titleId, messageId, style, e => { }, args);
        }

        /// <summary>
        /// mostra una messagebox.
        /// </summary>
        /// <param name="titleId">id del messaggio del titolo.</param>
        /// <param name="messageId">id del messaggio da mostrare.</param>
        /// <param name="style">lo stile della message box.</param>
        /// <param name="callback">una <see cref="Action{TResult}"/>, con il codice del pulsante precedentemente premuto.</param>
        /// <param name="args">eventuali argomenti del messaggio (eventuali placeholders {..})</param>
        public void MessageBox(long titleId, long messageId, TMSMessageBox.Style style, Action<TMSMessageBox.Result> callback, params string[] args)
        {
            var title = GetString(titleId);

            // The args fill placeholders in the message only; the title is looked up without them.
            var message = GetString(messageId, args);

            _uiService.ShowMessageBox(title, message, style, callback);
            _uiService.ShowStatusBar(message);
        }

        /// <summary>
        /// mostra una messagebox.
        /// </summary>
        /// <param name="titleId">id del messaggio del titolo.</param>
        /// <param name="baseMessage">il messaggio da mostrare.</param>
        /// <param name="style">lo stile della message box.</param>
        /// <param name="callback">una <see cref="Action{TResult}"/>, con il codice del pulsante precedentemente premuto.</param>
        public void MessageBox(long titleId, BaseMessage baseMessage, TMSMessageBox.Style style, Action<TMSMessageBox.Result> callback)
        {
            var title = FrameworkServices.MessageComposer.GetDescriptionFromCode(titleId);

            // The text is taken as it is, with no composer lookup; a null baseMessage throws
            // NullReferenceException here.
            var message = baseMessage.Description;

            _uiService.ShowMessageBox(title, message, style, callback);
            _uiService.ShowStatusBar(message);
        }

        /// <summary>
        /// mostra un messaggio sulla statusbar.
        /// </summary>
        /// <param name="code">il messaggio o il suo codice.</param>
        /// <param name="args">eventuali placeholders.</param>
        public void StatusMessage(long code, params string[] args)
        {
            var message = GetString(code, args);
            _uiService.ShowStatusBar(message);
        }

        #endregion

        #region Progress

        /// <summary>
        /// mostra la progress bar generica (con animazione).
        /// </summary>
        /// <returns><see cref="IDisposable"/></returns>
        public IDisposable Loader()
        {
            // Same call as ProgressBar but with isLoader true. The caller owns the returned object
            // and should dispose it when the work ends.
            return _uiService.ShowProgressBar(isLoader: true);
        }

        /// <summary>
        /// mostra una progresso con il numero di elementi/operazioni da processare.
        /// </summary>
        /// <returns>un'instanza di <see cref="IProgressReport"/></returns>
        public IProgressReport ProgressBar()
        {
            return _uiService.ShowProgressBar(isLoader: false);
        }
        #endregion

        #region St()
        #region Esterni
        /// <summary>
        /// avvia un programma esterno.
        /// </summary>
        /// <param name="info">informazioni sul programma da avviare.</param>
        /// <exception cref="ArgumentNullException">if parameter <paramref name="info"/> is null.</exception>
        protected void StartProgram(StartProgramInfo info)
        {
            // A null callback means no response data is expected from the started program.
            StartProgram(info, null);
        }

        /// <summary>
        /// avvia un programma esterno.
        /// </summary>
        /// <param name="info">informazioni sul programma da avviare.</param>
        /// <param name="callback">i dati di risposta del chiamante.</param>
        /// <exception cref="ArgumentNullException">if parameter <paramref name="info"/> is null.</exception>
        public void StartProgram(StartProgramInfo info, ExternalCallerInfoResponse callback)
        {
            // This check also covers the protected overload, which forwards here.
            if (info == null)
                throw new ArgumentNullException("info");

            _uiService.StartProgram(info, callback);
        }

        /// <summary>
        /// override this method to return the new hypermedia flag.
        /// </summary>
        public virtual bool CanHypermedia()
        {
            // Off by default; only a view model that overrides Hypermedia should return true.
            return false;
        }

        /// <summary>
        /// implement this method in your inherited class. Remember to call <c>StartHypermediaImplementation</c> to start the doccumetns manager.
        /// </summary>
        public virtual void Hypermedia()
        {
            // The default reports through the error message box instead of throwing, so the
            // command never raises an exception.
            MessageBox(new NotImplementedException("Implement this command in your viewmodel! Override this method calling StartHypermediaImplementation with your values!"));
        }

        /// <summary>
        /// Override this method to return the Office flag.
        /// </summary>
        public virtual bool CanOffice()
        {
            return true;
        }

        /// <summary>
        /// Implement this method in your inherited class to handle logic for Office button event.
        /// </summary>
        public virtual void Office()
        {
            MessageBox(new NotImplementedException("Import/Export: Implement this command in your viewmodel!"));
        }

        protected void StartHypermediaImplementation(decimal? codiceHypermedia, ExternalCallerInfoResponse reponse)
        {
            _uiService.StartHypermedia(codiceHypermedia, reponse);
        }
        #endregion

        #endregion

        #region INotifyPropertyChanged

        /// <summary>
        /// evento di notifica di cambiamento di proprietà.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// notifica il cambiamento di proprietà.
        /// </summary>
        /// <param name="propertyInfo">i dati della proprietà cambiata.</param>
        /// <param name="forceUpdate">a <see langword="true"/> per forzare update del control binding, default <see langword="false"/>.</param>
        protected void NotifyPropertyChanged(PropertyInfo propertyInfo, bool forceUpdate = false)
        {
            if (propertyInfo == null)
                throw new ArgumentNullException("propertyInfo");

            NotifyPropertyChanged(propertyInfo.Name, forceUpdate);
        }

        /// <summary>
        /// Notifica il cambiamento di proprietà.
        /// </summary>
        /// <param name="propertyName">Il nome della proprietà, non ancora settata.</param>
        /// <param name="forceUpdate">a <see langword="true"/> per forzare update del control binding, default <see langword="false"/>.</param>
        protected internal void NotifyPropertyChanged([CallerMemberName] string propertyName = null, bool forceUpdate = false)
        {
            // With CallerMemberName, a setter can call this with no arguments and pass its own
            // name. A null or empty name throws even when there are no subscribers.
            if (string.IsNullOrEmpty(propertyName))
                throw new ArgumentNullException("propertyName");

            // Copied to a local so a handler removed on another thread cannot become null between
            // the check and the call.
            var eventHandler = PropertyChanged;
            // With no subscribers the method returns before MarkAsDirty, so forceUpdate has no
            // effect when nobody listens.
            if (eventHandler == null)
                return;

            if (forceUpdate)
            {
                // The dirty mark is set before the event is raised.
                _uiService.MarkAsDirty(propertyName);
            }

            // define event args
            var e = new PropertyChangedEventArgs(propertyName);

            // invoke property changed event
            eventHandler(this, e);
        }

        /// <summary>
        /// notifica il cambiamento di proprietà.
        /// </summary>
        /// <param name="sender">l'oggetto chiamante.</param>
        /// <param name="args">gli argomenti del chiamante.</param>
        protected void NotifyPropertyChanged(object sender, PropertyChangedEventArgs args)
        {
            // The original sender is dropped: the event is raised again with this view model as
            // sender and forceUpdate false. This lets the method serve as a handler for a child
            // object's PropertyChanged.
            NotifyPropertyChanged(args.PropertyName, false);
        }

        #endregion

        #region INotifyCollectionChanged

        public event NotifyCollectionChangedEventHandler CollectionChanged;

        protected void NotifyCollectionChanged(object sender, NotifyCollectionChangedEventArgs args)
        {
            // Unlike property changes, the sender is passed through, so listeners see the original
            // collection and not this view model.
            if (sender == null)
                throw new ArgumentNullException("sender");

            if (args == null)
                throw new ArgumentNullException("args");

            var eventHandler = CollectionChanged;
            if (eventHandler == null)
                return;

            eventHandler(sender, args);
        }

        #endregion

        #region ICanHandleMessageContext

        /// <summary>
        /// Explicit implementation: callable only through ICanHandleMessageContext.
        /// </summary>
        bool ICanHandleMessageContext.HasMessageContext()
        {
            return _uiService.HasMessageContext();
        }

        /// <summary>
        /// The caller owns the returned object; the context lasts until it is disposed.
        /// </summary>
        public IDisposable MessageContext()
        {
            return _uiService.MessageContext();
        }

        #endregion

        #region Validation

        /// <summary>
        /// esegue una validazione di base, controllando che non ci siano componenti in "dirty" state.
        /// </summary>
        /// <returns><see langword="true"/> se vi è almeno un componente in dirty state; <see langword="false"/> se tutti i componenti si trovano in uno stato valido.</returns>
        protected bool HasComponentsInDirtyState()
        {
            // Each returned component is checked again with IsDirty, and the loop stops at the
            // first dirty one. An empty sequence gives false.
            foreach (var component in _uiService.GetComponentsInDirtyState())
            {
                if (component.IsDirty())
                {
                    // The debug check avoids formatting the message when debug logging is off.
                    if (Logger.IsDebugEnabled())
                        Logger.Debug("detected 'dirty' component '{0}'", (object) component);

                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// esegue la validazione base (chiama <see cref="HasComponentsInDirtyState"/>).
        /// </summary>
        /// <returns></returns>
        public virtual ValidationResult Validate()
        {
            // No dirty component means the base validation passes; only the dirty case looks up a
            // message.
            if (!HasComponentsInDirtyState())
                return ValidationResult.Success;

            // estrapolo il messaggio dal composer
            string message = GetString((long)MessageCodesUI.InvalidComponentsState);

            // compongo il validation result
            return new ValidationResult(message);
        }

        /// <summary>
        /// Methd di validation generico, che accetta informazioni a runtime sul contesto sulla quale si deve verificare lo stato della validation.
        /// </summary>
        /// <param name="validationPath">il percorso di contesto per verificare lo stato.</param>
        /// <returns><see cref="ValidationResult.Success"/> se il context è valido, altrimenti l'esito del test.</returns>
        public virtual ValidationResult Validate(string validationPath)
        {
            // Every path is valid by default; override to report errors for specific paths.
            return ValidationResult.Success;
        }

        public string this[string validationPath]
        {
            get
            {
                var result = Validate(validationPath);
                // ValidationResult.Success is null, so this is a null check: any non-null result
                // counts as an error, even one whose ErrorMessage is null.
                if (result != ValidationResult.Success)
                    return result.ErrorMessage;

                // IDataErrorInfo expects an empty string, not null, when there is no error.
                return string.Empty;
            }
        }

        public string Error
        {
            // The object-level error is Validate with an empty path. It does not call the
            // parameterless Validate, so dirty components are not counted here.
            get { return this[string.Empty]; }
        }
        #endregion

        public virtual bool CanPrint()
        {
            return true;
        }

        /// <summary>
        /// azione di stampa dell'ambiente (eventualmente sovrascrivere se non standard).
        /// </summary>
        public virtual void Print()
        {
            MessageBox((long)MessageCodesUI. Stampa, (long)MessageCodesUI.Stampa, TMSMessageBox.Style.Information);
        }

        public virtual bool CanExport()
        {
            return true;
        }

        public virtual void Export()
        {
            // Checked again so an override returning false also stops a direct call, not only the
            // bound command.
            if (!CanExport()) return;
            // Must be set before CloseForm: InternalTakeDataForCallerProgram returns data only
            // while this flag is true.
            _exportConfirmed = true;
            CloseForm();
        }

        /// <summary>
        /// closes the ambiente.
        /// </summary>
        public void CloseForm()
        {
            _uiService.CloseForm();
        }

        /// <summary>
        /// restituisce i dati da passare al programma chiamante, se l'export è stato confermato.
        /// </summary>
        /// <returns>i dati codificati se l'export è stato confermato, altrimenti una stringa vuota.</returns>
        internal object InternalTakeDataForCallerProgram()
        {
            try
            {
                // Data is handed over only after Export has confirmed it.
                if (_exportConfirmed)
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("export confirmed");

                    string data = TakeDataForCallerProgram();
                    // Null or empty data falls through to string.Empty, so the caller never
                    // receives null.
                    if (!string.IsNullOrEmpty(data))
                    {
                        string encodedData = Utils.JSEncode(data);
                        if (Logger.IsInfoEnabled())
                            Logger.Info("Encoding string value '{0}' to '{1}'", data, encodedData);
                        return encodedData;
                    }
                }
                else
                {
                    if (Logger.IsInfoEnabled())
                        Logger.Info("export NOT confirmed");
                }
                return string.Empty;
            }
            finally
            {
                // Reset in finally, so one confirmation hands over data at most once. This holds
                // even when TakeDataForCallerProgram throws.
                _exportConfirmed = false;
            }
        }

        /// <summary>
        /// override this method to take back the result of your computation to the caller program
        /// </summary>
        /// <returns></returns>
        protected internal virtual string TakeDataForCallerProgram()
        {
            return string.Empty;
        }

        protected string GetString(long code, params string[] args)
        {
            // The args fill the placeholders of the message looked up by code.
            return FrameworkServices.MessageComposer.GetDescriptionFromCode(code, args);
        }

        #region ISessionDataProvider

        /// <summary>
        /// the actual session
        /// </summary>
        public ISession Session
        {
            // Read from FrameworkServices on every access; none of the session properties cache a
            // value here.
            get { return FrameworkServices.Session; }
        }

        /// <summary>
        /// dati utente connesso.
        /// </summary>
        public IUserAccount UserAccount
        {
            get { return FrameworkServices.SessionData.UserAccount; }
        }

        /// <summary>
        /// id azienda corrente.
        /// </summary>
        public int IdAziendaCorrente
        {
            get { return FrameworkServices.SessionData.IdAziendaCorrente; }
        }

        /// <summary>
        /// get a value indicating whether user is admin.
        /// </summary>
        public bool IsUserAdmin
        {
            // Short-circuit order matters: a null account gives false before Identity is read.
            get { return UserAccount != null && UserAccount.Identity.IsAuthenticated && UserAccount.IsAdmin; }
        }

        /// <summary>
        /// azienda corrente.
        /// </summary>
        public IAziendaContract AziendaCorrente
        {
            get { return FrameworkServices.SessionData.AziendaCorrente; }
        }

        /// <summary>
        /// gruppo piano dei conti.
        /// </summary>
        public IGruppoPDCContract GruppoPianoDeiConti
        {
            get { return FrameworkServices.SessionData.GruppoPianoDeiConti; }
        }

        /// <summary>
        /// parametri magazzino.
        /// </summary>
        public IParametroMagazzinoContract ParametriMagazzino
        {
            get { return FrameworkServices.SessionData.ParametriMagazzino; }
        }

        /// <summary>
        /// configurazioni articolo.
        /// </summary>
        public IEnumerable<IConfigArticoloContract> ConfigurazioniArticolo
        {
            get { return FrameworkServices.SessionData.ConfigurazioniArticolo; }
        }

        /// <summary>
        /// configurazioni varianti.
        /// </summary>
        public IEnumerable<IConfigVarianteContract> ConfigurazioniVariante
        {
            get { return FrameworkServices.SessionData.ConfigurazioniVariante; }
        }

        public SolraDex.AlyCE.Shared.Contracts.Configurations.ISessionStorage Storage
        {
            get { return FrameworkServices.SessionData.Storage; }
        }

        #endregion

        #region IDisposable

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected void Dispose(bool disposing)
        {
            // Repeated calls do nothing after the first completed one.
            if (_disposed)
                return;

            if (disposing)
            {
                DisposeManagedResources();
            }

            // Runs in both paths, while managed resources are released only when disposing is
            // true.
            DisposeUnmanagedResources();

            // Set only after both releases finish; if one throws, the flag stays false and a later
            // Dispose runs again.
            _disposed = true;
        }

        protected virtual void DisposeManagedResources()
        {
            
        }

        protected virtual void DisposeUnmanagedResources()
        {
            
        }

        #endregion

        protected internal virtual string[] PropertyNamesToTriggerAfterRequerySuggested()
        {
            // The default is an empty array, never null, so callers can iterate without a check.
            return new string[]{};
        }

        /// <summary>
        /// Static: one logger shared by all view models, read from FrameworkServices when the type
        /// is initialized.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;
    }
}
