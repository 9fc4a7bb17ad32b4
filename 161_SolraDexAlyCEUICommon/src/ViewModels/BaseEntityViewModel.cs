using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Biz.Exceptions;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Export;
using SolraDex.AlyCE.Export.Content;
using SolraDex.AlyCE.Export.Fields;
using SolraDex.AlyCE.Export.Interface;
using SolraDex.AlyCE.IO.Application;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Exceptions;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.IO;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using IFile = SolraDex.AlyCE.Shared.IO.IFile;

namespace SolraDex.AlyCE.UI.Common.ViewModels
{
    /// <summary>
    /// Classe base per creare viewmodel di tipo entity/biz
    /// </summary>
    public abstract class BaseEntityViewModel<TEntity, TKey, TEntitySet, TBiz> : BaseViewModel, IEntityViewModel
        where TEntity : BaseEntity, IEntity, IEntityWithKey, new()
        where TKey : BaseKey, IEntityKey, new()
        where TEntitySet : EntityCollection<TEntity>
        where TBiz : class, ITypedBiz<TEntity, TKey, TEntitySet>
    {
        private readonly IBizService _bizService;
        private TEntity _entity;

        /// <summary>Consente di gestire le proprietà del BO.</summary>
        protected BaseEntityViewModel(IUIService uiService, IBizService bizService)
            : base(uiService)
        {
            if (bizService == null) { throw new ArgumentNullException("bizService"); }
            _bizService = bizService;

            Metadata.CacheAllEntityDescriptors<TEntity>();
            Biz = bizService.CreateBiz<TBiz>();
            Entity = Biz.CreateEntity();
        }

        /// <summary>
        /// ottiene il biz
        /// </summary>
        public TBiz Biz { get; private set; }

        /// <summary>
        /// ottiene/imposta l'entity
        /// </summary>
        public TEntity Entity
        {
            get { return _entity; }
            set
            {
                // Only a different instance triggers the change cycle. Assigning the same entity
                // again sends no notifications and leaves the handlers registered as they are.
                if (ReferenceEquals(_entity, value)) { return; }

                // lancio l'evento che informa che l'entità sta per essere cambiata,
                // così i viewmodel che sono "abbinati" (da convenzione) possono cambiare a loro volta 
                using (MessageContext())
                {
                    // The order matters. Handlers are removed from the old ExtensionInfo before
                    // the field changes and added to the new one after it, because ExtensionInfo
                    // is computed from the current Entity.
                    OnEntityChanging();
                    // ExtensionInfo may lazily create the extension of the new entity (see the
                    // getter), so registering after the assignment is what ties the handler to the
                    // right object.
                    UnregisterForEntityStateChanges(ExtensionInfo);
                    _entity = value;
                    RegisterForEntityStateChanges(ExtensionInfo);
                    OnEntityChanged();
                }
            }
        }


        /// <summary>
        /// Estensioni...
        /// </summary>
        public override IExtension ExtensionInfo
        {
            get
            {
                // Secondo convenzione la proprietà ExtensionInfo è fornita, utilizzando le PartialClassProperty, 
                // dalle entità che implementano la IWithExtensionRoot.
                // Può quindi capitare che l'entità corrente non implementi l'interfaccia, quindi restituisco il valore della base
                if (!(Entity is IWithExtensionRoot withExtensionRootEntity))
                {
                    return base.ExtensionInfo;
                }

                // Se l'entità implementa l'interfaccia non sono sicuro che l'estensione sia già stata caricata
                // (si potrebbe mandare in errore il servizio perchè non avrebbe informazioni per deserializzare l'estensione!!
                //  in questo caso quindi richiedo lo schema; se lo schema è carico la deserializzazione dell'estensone avviene in maniera automatica)
                if (withExtensionRootEntity.CanCreateExtensionInfo && withExtensionRootEntity.ExtensionInfo == null)
                {
                    // Creating the extension here makes sure the schema is loaded before the
                    // extension is used. Without it, the extension data could not be deserialized.
                    withExtensionRootEntity.CreateExtensionInfo();

                    // notifico che le estensioni sono stati arricchite automaticamente, nel caso come default
                    if (Entity.State == State.New)
                    {
                        InfoMessage((long)MessageCodesUI.AttributiEstesiAggiuntiAutomaticamente);
                    }
                }

                return withExtensionRootEntity.ExtensionInfo;
            }
        }

        private void OnEntityPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Events whose sender is not an IEntity are ignored. Any IEntity change is turned into
            // a "State" notification on the viewmodel, so controls bound to it can refresh their
            // empty-row state.
            if (!(sender is IEntity)) { return; }

            // mi serve che l'udgcontrol collegato all'entità delegata alla gestione delle riferimenti incrociati 
            // venga "avvisato" che un suo componente padre è stato aggiornato, e che quindi deve aggiornare il suo stato (isEmptyRow)
            NotifyPropertyChanged("State");
        }

        /// <summary>
        /// Annulla la registrazione dell'entità per le notifiche di modifica (IEntity.State)
        /// </summary>
        /// <param name="entity">oggetto osservato</param>
        protected void UnregisterForEntityStateChanges(INotifyPropertyChanged entity)
        {
            if (entity != null)
            {
                entity.PropertyChanged -= OnEntityPropertyChanged;
            }
        }

        /// <summary>
        /// Registra l'entità per esserne notificato quando viene esso viene modificato (IEntity.State)
        /// </summary>
        /// <param name="entity">oggetto da osservare</param>
        protected void RegisterForEntityStateChanges(INotifyPropertyChanged entity)
        {
            if (entity != null)
            {
                entity.PropertyChanged += OnEntityPropertyChanged;
            }
        }

        /// <summary>
        /// evento lanciato prima che venga modificata l'entità attuale
        /// </summary>
        protected virtual void OnEntityChanging() { }

        /// <summary>
        /// evento lanciato dopo che viene modificata l'entità attuale
        /// </summary>
        protected virtual void OnEntityChanged()
        {
            using (MessageContext())
            {
                NotifyPropertyChanged("Entity");

                // notifico la proprietà da richiamare dopo aver fatto l'InvalidateRequerySuggested
                NotifyPropertyChanged("EntityLookupEnabled");

                // notifico la proprietà di riselezionare gli estesi nel suo componente, nel caso gli aggiorni siano andati a buon fine
                NotifyPropertyChanged("ExtensionInfo");
            }
        }


        private readonly string[] _propertyNamesToTriggerAfterRequerySuggested = new[] { "EntityLookupEnabled" };

        /// <summary>
        /// Properties da richiamare automaticamente dopo aver fatto la chiamata InvalidateRequerySuggested
        /// </summary>
        protected internal override string[] PropertyNamesToTriggerAfterRequerySuggested()
        {
            // The same array instance is returned on every call, so callers must not modify it.
            return _propertyNamesToTriggerAfterRequerySuggested;
        }


        /// <summary>
        /// validazione basata sull'entità corrente. Può essere "ribaltata" da parte dei viewmodel, 
        /// richiamando ValidateAdditional
        /// </summary>
        public override ValidationResult Validate()
        {
            var validationResult = base.Validate();
            // Checks in the base class run first. When they fail, the Biz is never called.
            if (validationResult != ValidationResult.Success) { return validationResult; }

            if (Entity == null)
            {
                return new ValidationResult("entity null");
            }

            var messages = GetCleanMessageContainer();

            // Biz.Validate is expected to report its failures in the bag cleared just above.
            // TakeValidationResult reads them from there.
            if (Biz.Validate(Entity))
            {
                return ValidationResult.Success;
            }

            var result = TakeValidationResult(messages);

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("First ValidationResult detected: '{0}'", result);
            }

            return result;
        }

        /// <summary>
        /// Validazione di una proprietà rispetto alla propria bo
        /// </summary>
        /// <param name="validationPath">nomi fields</param>
        public override ValidationResult Validate(string validationPath)
        {
            // With an empty path there is nothing to navigate, so the base class handles it.
            if (string.IsNullOrEmpty(validationPath))
            {
                return base.Validate(validationPath);
            }

            BaseEntity entity = Entity;
            bool isPropertyValidation = false;

            // devo entrare nelle navigation properties, quindi devo splittare...
            var properties = validationPath.Split('.');
            for (var i = 0; i < properties.Length; i++)
            {
                // validationPath is overwritten on each step. After the loop it holds only the
                // last segment reached, or the segment where navigation stopped, and this is the
                // name passed on to the later validation.
                validationPath = properties[i];

                // se sono alla property finale (l'ultimo element è di sicuro un'non navigation property), ottimizzo subito!
                if (i == properties.Length - 1)
                {
                    // The last segment counts as a property validation if it names either a
                    // property or a relation of the entity reached.
                    if (validationPath.Contains('|')) { validationPath = validationPath.Substring(0, validationPath.LastIndexOf('|')); }
                    isPropertyValidation = entity.FindPropertyDescriptor(validationPath) != null;

                    // cerco anche tra le relazioni: in alcuni casi mi viene richiesto di validare anche le relazioni
                    if (!isPropertyValidation) { isPropertyValidation = entity.FindRelationDescriptor(validationPath) != null; }

                    continue;
                }

                // ci sono dei casi nel quale le property hannno come nome qualcosa come
                // GGCD.TTGF|<DescrizioneToolTip>. Le cerco e correggo il nome in caso di necessità

                if (validationPath.Contains('|'))
                {
                    // LastIndexOf is used so that only the text after the last '|' is removed.
                    // Example: "TTGF|Descrizione" becomes "TTGF".
                    var indexOfToolTip = validationPath.LastIndexOf('|');
                    validationPath = validationPath.Substring(0, indexOfToolTip);
                }

                // cerco di vedere se la property descriptor è valida, quindi... 
                try
                {
                    // A value that is not a BaseEntity, or a null value, ends the navigation at
                    // the break below.
                    entity = entity.GetPropertyValue(validationPath) as BaseEntity;
                }
                catch (MissingPropertyException) // se la property non esiste, provo a risolvere l'entità manualmente
                {
                    entity = TryResolveEntityPathManually(validationPath);
                }

                // Stopping here leaves isPropertyValidation false, so a path that cannot be
                // navigated is handed to ValidateAdditional.
                if (entity == null) { break; }
            }


            if (!isPropertyValidation)
            {
                return ValidateAdditional(validationPath);
            }

            // This branch is reached only when the last segment was found as a property. The null
            // check still guards the private Validate, which throws on a null entity.
            if (entity == null)
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn("relation null for: {0}", validationPath); }

                return base.Validate(validationPath);
            }

            return Validate(entity, validationPath);
        }


        /// <summary>
        /// metodo per cercare di risolvere una entity se non esiste un metadato della path cercata
        /// </summary>
        protected virtual BaseEntity TryResolveEntityPathManually(string path)
        {
            return null;
        }


        /// <summary>
        /// metodo per la validazione dell'entity con la path indicata, usa prima la validazione del biz
        /// e poi la eventuale validazione del viewmodel
        /// </summary>
        /// <param name="entity"></param>
        /// <param name="path"></param>
        private ValidationResult Validate(BaseEntity entity, string path)
        {
            if (entity == null) { throw new ArgumentNullException("entity"); }

            var messages = GetCleanMessageContainer();

            // Biz validation runs first. The viewmodel's own ValidateAdditional runs only if the
            // Biz accepts the property.
            if (Biz.ValidateProperty(path, entity))
            {
                return ValidateAdditional(path);
            }

            return TakeValidationResult(messages);
        }
        /// <summary>
        /// metodo per la validazione aggiuntiva sull'entity
        /// </summary>
        /// <param name="propertyName">path della proprietà da validare</param>
        protected virtual ValidationResult ValidateAdditional(string propertyName)
        {
            return ValidationResult.Success;
        }


        /// <summary>
        /// Formalizzo l'esecuzione di un'operazione "sensibile" (tutto ciò che passa per il Biz è sensibile)
        /// </summary>
        /// <param name="action"></param>
        protected void BusinessOp(Action action)
        {
            // A null action is ignored silently, with no message.
            if (action == null) { return; }

            try
            {
                if (Logger.IsDebugEnabled()) { Logger.Debug("Operazione iniziata"); }

                var bag = GetCleanMessageContainer();

                // Exceptions from the action are caught below. Errors and warnings reported
                // through the bag are handled right after the call instead.
                action();

                if (bag.ContainsWarningsTreatAsError && !bag.ContainsErrors)
                {
                    // The whole batch of treat-as-error warnings is taken here, but only the first
                    // is shown. If the user confirms, all of them are marked to be bypassed before
                    // the action runs again, so the rerun does not stop on the same set.
                    var warns = bag.TakeWarningsTreatAsErrors();

                    // ok, aggiungo all'INFO (che è di livello superiore ed è visualizzato nella messageBox)
                    // il nome del warning: questo costruisce poi la sintesi del messaggio a video
                    var warning = warns.First();

                    if (Logger.IsWarnEnabled()) { Logger.Warn("Warning generato: {0}", warning); }

                    MessageBox((long)MessageCodesUI.Warning,
                                warning,
                                TMSMessageBox.Style.Question | TMSMessageBox.Style.OKCancel,
                        res =>
                        {
                            if (res == TMSMessageBox.Result.Ok)
                            {
                                if (Logger.IsInfoEnabled()) { Logger.Info("Riesecuzione operazione su richiesta dell'utente"); }

                                bag.AddWarningsToByPass(warns.OfType<Warning>());
                                // The rerun happens inside the message box callback. Errors and
                                // exceptions from the second run are reported here.
                                try
                                {
                                    action();
                                }
                                catch (Exception ex)
                                {
                                    if (Logger.IsErrorEnabled()) { Logger.Error(ex); }
                                    MessageBox(ex);
                                    return;
                                }

                                if (bag.ContainsErrors)
                                {
                                    var err = bag.TakeErrors().First();
                                    if (Logger.IsErrorEnabled()) { Logger.Error("Operazione fallita: {0}", err); }
                                    MessageBox((long)MessageCodesUI.Error, err, TMSMessageBox.Style.Critical, e => { });
                                    return;
                                }

                                if (Logger.IsDebugEnabled()) { Logger.Debug("Riesecuzione completata"); }
                            }
                            else
                            {
                                if (Logger.IsInfoEnabled()) { Logger.Info("Operazione esplicitamente interrotta"); }
                            }
                        });

                    // The question is asked only when the first run produced no errors; errors
                    // are reported by the path below.
                    return;
                }

                if (bag.ContainsErrors)
                {
                    var m = bag.TakeErrors().First();

                    if (Logger.IsErrorEnabled()) { Logger.Error("Operazione fallita: {0}", m); }

                    MessageBox((long)MessageCodesUI.Error,
                               m, TMSMessageBox.Style.Critical,
                               e =>
                               {
                                   // Eventuali logiche da intercettare in base all'errore...
                               });
                }
                else
                {
                    if (Logger.IsDebugEnabled()) { Logger.Debug("Operazione completata"); }
                }
            }
            catch (BizConcurrencyException ex)
            {
                // gestione per file unici (come ad es. PACrypto.Configurazione) ma modificabili da più utenti
                Action<TMSMessageBox.Result> onReloadEntity = res =>
                {
                    if (res != TMSMessageBox.Result.Ok) { return; }
                    // ok, l'utente ha confermato, prima di ricaricare verifico se nel frattempo non è stato cancellato
                    BusinessOp(() =>
                    {
                        // CurrentKey is cast to TKey. The key of the entity that failed to save is
                        // used to read the stored copy again.
                        var currentKey = ((TKey)Entity.CurrentKey);
                        var exist = Biz.Read(currentKey);

                        // A null read means the record was deleted meanwhile. The screen is then
                        // reset to a fresh entity instead of keeping an entity that no longer
                        // exists.
                        if (exist == null)
                        {
                            MessageBox((long)MessageCodesUI.NonExistentRecord,
                                    (long)MessageCodesUI.ConcurrencyDeletedRecord,
                                    TMSMessageBox.Style.Exclamation);
                            Entity = Biz.CreateEntity();
                        }
                        else
                        {
                            Entity = exist;
                        }
                    });
                };

                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Operazione fallita: errore di concorrenza ottimistica {0}", ex.Message);
                    Logger.Error(ex);
                }

                MessageBox((long)MessageCodesUI.OperationFailed,
                           (long)MessageCodesUI.ConcurrencyWantToReload,
                           TMSMessageBox.Style.OKCancel,
                           onReloadEntity);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("Operazione fallita: {0}", ex.Message);
                    Logger.Error(ex);
                }
                MessageBox(ex);
            }
        }

        /// <summary>
        /// Every operation starts from an empty session bag. Messages left by an earlier operation
        /// are cleared, and they are logged as a warning only when the session still counted errors
        /// or treat-as-error warnings.
        /// </summary>
        private MessageContainer GetCleanMessageContainer()
        {
            // considero l'outcome di qualunque operazione come una situazione da cui ripartire puliti
            ISession session = FrameworkServices.Session;
            if (session.ErrorAndWarningTreatAsErrorCount > 0 && Logger.IsWarnEnabled())
            {
                Logger.Warn("ATTENZIONE: verranno rimossi errori e warning da operazioni precedentemente eseguite!");
            }

            var bag = session.MessageBag;
            // The bag is the shared session bag, not a copy. Anything that reads the bag after
            // this call sees only messages from the current operation.
            bag.ClearMessages(true);
            return bag;
        }

        private ValidationResult TakeValidationResult(MessageContainer bag)
        {
            if (bag == null) { throw new ArgumentNullException("bag"); }

            // non svuoto la bag perchè credo alle segnalazioni che ci sono dentro, se ci fossero problemi lo potrebbe gestire a valle chi scrive gli activity
            BaseMessage m = bag.TakeErrors().FirstOrDefault();
            if (m == null)
            {
                // First() throws on an empty sequence. Callers reach this point only after Biz
                // validation failed, so at least one message is expected in the bag.
                m = bag.TakeMessages().First();
            }

            return new ValidationResult(m.Description);
        }


        /// <summary>
        /// Action probabilmente di navigate
        /// </summary>
        /// <param name="newEntityKey"></param>
        /// <param name="currentEntity"></param>
        /// <param name="successAction"></param>
        protected void DoDecode<TActualEntity, TActualKey>(TActualKey newEntityKey, TActualEntity currentEntity,
                                                            Action<TActualEntity> successAction)
                                                        where TActualEntity : BaseEntity
                                                        where TActualKey : BaseKey
        {
            if ((BaseKey)newEntityKey == null) { throw new ArgumentNullException("newEntityKey"); }

            // A missing current entity is treated as Clear. Only a New entity, whose unsaved data
            // would be lost, makes the user confirm before navigating.
            if ((currentEntity == null ? State.Clear : currentEntity.State) == State.New)
            {
                MessageBox((long)MessageCodesUI.Warning,
                           (long)MessageCodesUI.DiscardEntityChanges,
                           TMSMessageBox.Style.Question | TMSMessageBox.Style.OKCancel,
                           ret =>
                           {
                               if (ret != TMSMessageBox.Result.Ok)
                               {
                                   //se ho ancora cambiato entity devo ricaricare la form, in quanto il data binding funziona solo con la proprieta state, che sulla nuova entity non ha cmabiato valore
                                   if (!newEntityKey.GetType().GetProperties()
                                       .Where(p => !String.Equals(p.Name, "ExtensionData")).Select(p => p.Name).Equals(currentEntity.GetType().GetProperties().Where(p => !String.Equals(p.Name, "ExtensionData")).Select(p => p.Name)))
                                   {
                                       using (MessageContext())
                                       {
                                           foreach (string p in newEntityKey.GetType().GetProperties().Where(p => !String.Equals(p.Name, "ExtensionData")).Select(p => p.Name))
                                           {
                                               NotifyPropertyChanged(p, true);
                                           }
                                           NotifyPropertyChanged("EntityLookupEnabled");
                                       }
                                   }
                                   return;
                               }
                               // The actual load runs only after the user confirms with Ok.
                               var newEntity = DoDecode<TActualEntity>(newEntityKey);
                               successAction(newEntity);
                           });
                return;
            }

            var entity = DoDecode<TActualEntity>(newEntityKey);
            successAction(entity);
        }

        /// <summary>
        /// Action probabilmente di navigate
        /// </summary>
        /// <param name="newEntityKey"></param>
        protected TActualEntity DoDecode<TActualEntity>(BaseKey newEntityKey) where TActualEntity : BaseEntity
        {
            if (newEntityKey == null) { throw new ArgumentNullException("newEntityKey"); }

            TActualEntity newEntity = null;
            // Inside BusinessOp, exceptions are shown to the user rather than thrown, so newEntity
            // may still be null when this call returns.
            BusinessOp(() =>
            {
                // creo un biz senza nessuna connessione all'entità né all'IObjectResolver
                var biz = CreateBizFromEntity(typeof(TActualEntity).Name);

                // cerco di leggere la entityencoding
                newEntity = (TActualEntity)biz.Read(newEntityKey);

                if (Logger.IsDebugEnabled()) { Logger.Debug("entity '{0}' letta", newEntityKey); }

                // An existing record is returned as read. Only a missing record leads to a new
                // entity filled from the key.
                if (newEntity != null) { return; }

                // else
                newEntity = (TActualEntity)biz.CreateEntity();

                // copio le proprietà dalla Key
                Array.ForEach(newEntityKey.GetType().GetProperties()
                    .Where(p => !String.Equals(p.Name, "ExtensionData")).Select(p => p.Name).ToArray(),
                    s =>
                    {
                        var value = newEntityKey.GetPropertyValue(s);
                        newEntity.SetPropertyValue(s, value);
                    });

                if (Logger.IsInfoEnabled())
                {
                    Logger.Info("Creata nuova entity con chiave {0}", newEntityKey);
                }
            });

            // Even after a failure the caller gets an empty entity instead of null. The errors
            // were already shown by BusinessOp.
            if (newEntity == null)
            {
                //non sono riuscito ad elaborare la entity... errori già settati nella bag, ritorno una struttura compatta
                var biz = CreateBizFromEntity(typeof(TActualEntity).Name);

                newEntity = (TActualEntity)biz.CreateEntity();
            }

            return newEntity;
        }



        /// <summary>Consente l'inserimento di un dato in relazione ad una o più banche dati di destinazione (gestionali).</summary>
        public virtual bool CanCreateEntity()
        {
            // A new record can be started only when no edit is pending, that is in state Clear or
            // after a delete.
            return Entity.State == State.Clear || Entity.State == State.Deleted;
        }

        /// <summary>
        /// Restituisce/imposta un'entità rispetto alla propria bo con stato di tipo
        /// <see cref="SolraDex.AlyCE.DomainModel.State.New">New</see>
        /// </summary>
        public virtual void CreateEntity()
        {
            if (!CanCreateEntity())
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn("CreateEntity: command suppressed => CanCreateEntity returned 'False'"); }
                return;
            }

            BusinessOp(() => Entity = Biz.CreateEntity());
        }

        /// <summary>Consente la modifica dei dati relativi ad un archivio/tabella esistente.</summary>
        public virtual bool CanUpdateEntity()
        {
            // Saving needs pending changes (New or Dirty) and a whole-record validation that
            // passes. Validate also clears the session bag.
            if (!(Entity.State == State.New || Entity.State == State.Dirty)) { return false; }

            var validationResult = Validate();
            return validationResult == ValidationResult.Success;
        }

        /// <summary>
        /// Restituisce/imposta un'entità rispetto alla propria bo con tipo di
        /// <see cref="SolraDex.AlyCE.DomainModel.State.Clear">Clear</see>
        /// </summary>
        public virtual void UpdateEntity()
        {
            if (!CanUpdateEntity())
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn("UpdateEntity: command suppressed => CanUpdateEntity returned 'False'"); }
                return;
            }

            // Child components with unsaved edits block the save, and the user is warned instead.
            if (HasComponentsInDirtyState())
            {
                MessageBox((long)MessageCodesUI.Warning,
                           (long)MessageCodesUI.InvalidComponentsState,
                           TMSMessageBox.Style.Critical);
                return;
            }

            BusinessOp(() =>
            {
                // PublishAndReload takes the entity by ref. The copy in returned is what changes;
                // the Entity property is not assigned here.
                TEntity returned = Entity;

                if (Biz.PublishAndReload(ref returned))
                {
                    Debug.Assert(Entity.State == State.Clear,
                        String.Format("PublishAndReload error: expected RootEntity state '{0}' but was '{1}'",
                                     State.Clear, Entity.State));

                    //questa chiamata è necessaria per NB249416 e NB243833
                    NotifyPropertyChanged("Entity");
                }
            });
        }


        /// <summary>Consente l'eliminazione dei dati relativi ad un archivio/tabella esistente.</summary>
        public virtual bool CanDeleteEntity()
        {
            return (!HasComponentsInDirtyState() && Entity.State != State.Deleted);
        }

        /// <summary>
        /// Restituisce/imposta un'entità rispetto alla propria bo con tipo di
        /// <see cref="SolraDex.AlyCE.DomainModel.State.Deleted">Deleted</see>
        /// </summary>
        public virtual void DeleteEntity()
        {
            if (!CanDeleteEntity())
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn("DeleteEntity: command suppressed => CanDeleteEntity returned 'False'"); }
                return;
            }

            BusinessOp(delegate
            {
                if (Biz.Delete(Entity))
                {
                    // After a delete that succeeds, the screen switches to a fresh entity instead
                    // of keeping the deleted one.
                    Entity = Biz.CreateEntity();
                }
            });
        }


        /// <summary>Consente il recupero dei dati precedentemente caricati.</summary>
        public virtual bool CanRestoreEntity()
        {
            return HasComponentsInDirtyState() || Entity.State == State.New;
        }

        /// <summary>
        /// Restituisce/imposta un'entità rispetto alla propria bo con tipo di
        /// <see cref="SolraDex.AlyCE.DomainModel.State.Dirty">Dirty</see>
        /// </summary>
        public virtual void RestoreEntity()
        {
            if (!CanRestoreEntity())
            {
                if (Logger.IsWarnEnabled()) { Logger.Warn("RestoreEntity: command suppressed => CanRestoreEntity returned 'False'"); }
                return;
            }

            BusinessOp(() =>
            {
                // Restoring rereads the stored record by its current key. If the record does not
                // exist, as for a New entity that was never saved, a fresh entity takes its place.
                var key = ((TKey)Entity.CurrentKey);
                var exist = Biz.Read(key);

                if (exist == null)
                {
                    exist = Biz.CreateEntity();
                }

                Entity = exist;
            });
        }


        /// <summary>
        /// Valori utili alla gestione della property EntityLookupEnabled
        /// </summary>
        public virtual bool EntityLookupEnabled
        {
            // Lookup of another record is disabled while a new record is being entered.
            get { return Entity.State != State.New; }
        }


        /// <summary>
        /// Dati attivi per il programma chiamante
        /// </summary>
        protected internal override string TakeDataForCallerProgram()
        {
            // Returns null when there is no entity or no key. Otherwise it returns the key's
            // string form.
            if (Entity == null || Entity.CurrentKey == null) { return null; }

            return Entity.CurrentKey.ToString();
        }

        /// <summary>
        /// Crea un Biz diverso da quello principale del viewmodel
        /// </summary>
        protected TOtherBiz CreateBiz<TOtherBiz>() where TOtherBiz : class, IBiz
        {
            return _bizService.CreateBiz<TOtherBiz>();
        }

        private IBiz CreateBizFromEntity(string entityName)
        {
            var descriptorsProvider = FrameworkServices.DescriptorProvider;
            if (Logger.IsDebugEnabled()) { Logger.Debug("IDescriptorProvider attivo"); }

            IEntityDescriptor entityDesc = descriptorsProvider.FindDescriptorsFromEntityName(entityName);
            if (Logger.IsDebugEnabled()) { Logger.Debug("descrittore della entity '{0}' recuperato", entityName); }

            // The descriptor found must have a BizDescriptor; its BizName chooses the Biz that is
            // created.
            var bizName = entityDesc.BizDescriptor.BizName;

            var biz = _bizService.CreateBiz(bizName);
            if (Logger.IsDebugEnabled()) { Logger.Debug("biz {0} creato", bizName); }

            return biz;
        }


        #region Implementazione Pulsante Hypermedia Toolbar
        /// <summary>
        /// Attiva il pulsante Hypermedia sulla Toolbar
        /// </summary>
        public override bool CanHypermedia()
        {
            // se posso saltare sul server ricarico tutta l'entità, quindi non permettere la modifica se questa è sporca o cancellata!
            if (Entity.State == State.Dirty || Entity.State == State.Deleted) { return false; }

            // mostro sempre il tasto, per invogliare l'utente ad attaccare un'immagine all'oggetto corrente,
            // in ogni caso vado sul check vero e proprio prima di lanciare il programma oggetto di caricamento
            var hmDescriptor = Entity.CurrentEntityDescriptor.Properties.SingleOrDefault(p => p.PropertyDomainInfo.GEType == FormatTypeEnum.IDMEDIA);
            return hmDescriptor != null;
        }

        /// <summary>
        /// Richiama programma esterno di agganciamento immagine documenti
        /// </summary>
        public override void Hypermedia()
        {
            var hmDescriptor = Entity.CurrentEntityDescriptor.Properties.SingleOrDefault(p => p.PropertyDomainInfo.GEType == FormatTypeEnum.IDMEDIA);
            if (hmDescriptor == null) { return; }

            // The media id is taken before the external program starts. The callback compares it
            // with the id returned to detect a change.
            var idMedia = (decimal?)Entity.GetPropertyValue(hmDescriptor.PropertyName);

            // funzione di callback
            var callback = new ExternalCallerInfoResponse(r =>
            {
                var response = (BoHypermediaInfoResponse)r;
                // A LastError number of zero means success.
                if (response.LastError.Number == 0)  // tutto è filato liscio, ricarico entity
                {
                    // An id that did not change, or a missing id, needs no save.
                    if (idMedia == response.IDMedia || !response.IDMedia.HasValue) { return; }

                    Entity.SetPropertyValue(hmDescriptor.PropertyName, response.IDMedia);
                    // A new media id is saved at once through UpdateEntity, so it still has to
                    // pass CanUpdateEntity.
                    UpdateEntity();
                }
                else  // errore della chiamata!
                {
                    var message = response.LastError.Description;
                    ErrorMessage(new Exception(message));
                }
            });

            // lancio Hypermedia
            StartHypermediaImplementation(idMedia, callback);
        }

        public override void Office()
        {
            // Only the current entity is exported, as a single row, with one column for each
            // descriptor property.
            IEnumerable<IGetPropertyValue> dataEx = new List<BaseEntity>() { Entity };

            IContent content = new SolraDex.AlyCE.Export.Content.Standard
            {
                Data = dataEx,
                Fields = Entity.CurrentEntityDescriptor.Properties.Select(p => new FieldProperty(p)),
            };

            IFile file = GetExportFileName();

            // When the user cancels the dialog, nothing is written.
            if (file == null) { return; }

            // The file is opened for writing before the export and closed before the spreadsheet
            // application opens it.
            file.OpenForWrite(true, true);

            SpreadSheet spreadsheet = new SpreadSheet();
            string localPath = file.ServerAbsolutePath;
            spreadsheet.Export(localPath, content);
            file.Close();

            FrameworkApplicationFactory.Create<IFrameworkApplicationExcel>().OpenWithFile(file);
        }


        private IFile GetExportFileName()
        {
            var dialog = new DialogSaveFile
            {
                Title = "Scegli file..."
            };
            dialog.AddFilter("File Excel", "*.xlsx");
            dialog.ExtensionDefault = "xlsx";

            if (dialog.ShowDialog(FileType.Local) != UserAction.Ok) { return null; }

            return dialog.File;
        }
        #endregion 
    }
}
