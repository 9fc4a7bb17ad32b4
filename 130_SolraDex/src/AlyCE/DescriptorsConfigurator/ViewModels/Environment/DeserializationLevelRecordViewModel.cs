using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.Common.Model.Environment;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Common.Util;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Tools.Controls;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.Protocol.Commands;
using SolraDex.AlyCE.Protocol.Metadata.Commands;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment
{
    #region DeserializationLevelRecordViewModel

    /// <summary>
    /// Rappresenta la viewmodel dell'anagrafica deserialization level
    /// </summary>
    public class DeserializationLevelRecordViewModel : EnvironmentBaseViewModel
    {
        #region Fields

        private DeserializationLevelDescriptor _descriptor = null;
        private object _dialogContentViewModel = null;
        private EntityDescriptor _selectedEntity = null;
        private bool _isNew = false;
        private DeserializationLevelSelectorViewModel _selector = null;
        private string _deserializationName = null;
        private DelegateCommand _copyToClipboardCommand;
        private DelegateCommand _dialogCancelCommand;

        #endregion

        #region Properties

        /// <summary>
        /// Proprietà che contiene la lista delle external entity
        /// </summary>
        public ObservableCollection<EntityDescriptor> ExternalEntities { get; set; }

        /// <summary>
        /// Proprietà che rappresenta la viewmodel mostrata nella dialog
        /// </summary>
        public object DialogContentViewModel
        {
            get
            {
                return _dialogContentViewModel;
            }
            set
            {
                _dialogContentViewModel = value;
                OnPropertyChanged("DialogContentViewModel");
            }
        }

        public  EntityDescriptor SelectedEntity
        {
            get
            {
                return _selectedEntity;
            }
            set
            {
                if (_selectedEntity != value)
                {
                    _selectedEntity = value;
                    OnPropertyChanged("SelectedEntity");
                    // EntityName is derived from the selected entity, so bindings on it are
                    // refreshed here too; without this the displayed name would stay stale.
                    OnPropertyChanged("EntityName");
                }
            }
        }

        public string EntityName
        {
            // With no entity selected this yields an empty string, which makes CanSave return
            // false.
            get { return _selectedEntity == null ? string.Empty : _selectedEntity.EntityName; }
        }

        /// <summary>
        /// Proprietà che restituisce se l'anagrafica deserializzazione è in creazione o meno
        /// </summary>
        public bool IsNew
        {
            get { return _isNew; }
        }

        public DeserializationLevelSelectorViewModel Selector
        {
            get
            {
                return _selector;
            }
            set
            {
                if (_selector != value)
                {
                    _selector = value;
                    OnPropertyChanged("Selector");
                }
            }
        }

        public string DeserializationName
        {
            get
            {
                return _deserializationName;
            }
            set
            {
                if(_deserializationName != value)
                {
                    _deserializationName = value;
                    OnPropertyChanged("DeserializationName");
                }
            }
        }

        #endregion

        #region Commands

        public DelegateCommand CopyToClipboardCommand
        {
            get
            {
                if (_copyToClipboardCommand == null)
                    _copyToClipboardCommand = new DelegateCommand(() => CopyToClipboard(), () => true);

                return _copyToClipboardCommand;
            }
        }

        public void CopyToClipboard()
        {
            // Selector is null until an entity or record has been chosen in a dialog; the command's
            // CanExecute is always true, so nothing is copied in that case.
            if (Selector == null)
                return;
            Clipboard.SetData(DataFormats.Text, Selector.DeserializationLevel);
        }

        public DelegateCommand DialogCancelCommand
        {
            get
            {
                if (_dialogCancelCommand == null)
                    _dialogCancelCommand = new DelegateCommand(DialogCancelCommandExecute, DialogCancelCommandCanExecute);

                return _dialogCancelCommand;
            }
        }

        public bool DialogCancelCommandCanExecute()
        {
            return true;
        }

        public void DialogCancelCommandExecute()
        {
            // Setting the dialog content to null is what hides the dialog; the same convention is
            // used by the cancel and OK handlers.
            this.DialogContentViewModel = null;
        }
        #endregion

        #region EnvironmentBaseViewModel Virtual Methods

        /// <summary>
        /// Override del delete
        /// </summary>
        /// <returns></returns>
        public override bool CanDelete()
        {
            // Only a record loaded from the record selector sets _descriptor, so deletion is
            // offered just for an existing record that is not in creation.
            if (_descriptor == null || _isNew)
                return false;
            else
                return true;
        }

        /// <summary>
        /// Override della cancellazione
        /// </summary>
        /// <returns></returns>
        public override bool Delete()
        {
            if (_descriptor != null)
            {
                // Deletion goes ahead only when the user answers Yes in the confirmation box; any
                // other answer returns false and leaves the state unchanged.
                if (ShowMsgNewAction(string.Format(SolraDex.AlyCE.DescriptorsConfigurator.Localizations.Strings.DLevelViewModel_Delete_Msg, this.DeserializationName)) == MessageBoxResult.Yes)
                {
                    DeleteDl();
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Resetta l'anagrafica corrente
        /// </summary>
        private async void DeleteDl()
        {
            try
            {
                // The loading state is set here and cleared on both success and failure.
                SetLoading(Localizations.Strings.ViewModel_Deleting_Msg);

                //L'anagrafica cancellata non è in creazione
                this._isNew = false;
                // Dropping the descriptor makes CanDelete return false until another record is
                // loaded.
                this._descriptor = null;

                ResetLoading();
            }
            catch (Exception ex)
            {
                SetError(ex.ToString());
                ResetLoading();
            }
        }

        /// <summary>
        /// Override del create
        /// </summary>
        public override void Create()
        {
            //Si controlla se può proseguire con il reset attraverso CanClose
            if (CanClose())
            {
                //Si inizializza la proprietà di la RecordViewModel.IsNew
                this._isNew = true;
            }
        }

        /// <summary>
        /// Override del canclose
        /// </summary>
        /// <returns></returns>
        public override bool CanClose()
        {
            return true;
        }

        /// <summary>
        /// Override del cansave
        /// </summary>
        /// <returns></returns>
        public override bool CanSave()
        {
            // An entity, a selector and a non-empty deserialization name are required; the level
            // itself is not checked.
            return (!string.IsNullOrEmpty(EntityName) && Selector != null && DeserializationName != null && DeserializationName != string.Empty);
        }

        /// <summary>
        /// Override del save
        /// </summary>
        public override async void Save()
        {
            if (CanSave()) //Si controlla che la entity non sia vuota per poi proseguire con il salvataggio
            {
                // Reads Selector without a null check; CanSave verifies that a selector exists.
                DeserializationLevelDescriptor descr = new DeserializationLevelDescriptor() { EntityName = this.SelectedEntity.EntityName, DeserializationLevel = Selector.DeserializationLevel
                , DeserializationName = DeserializationName};

                //L'anagrafica creata non è più in creazione perchè è stata salvata
                _isNew = false;

                // IsNew has no setter, so the notification is raised manually after changing the
                // backing field.
                OnPropertyChanged("IsNew");

                MessageBox.Show("Anagrafica Deserialization Level salvata", SolraDex.AlyCE.DescriptorsConfigurator.Localizations.Strings.MsgBoxWarning_Head, MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
        }

        /// <summary>
        /// Joins the descriptions one per line; a null or empty list falls back to the generic
        /// saving error message.
        /// </summary>
        private void ShowMessageListErrors(MessageList ml)
        {
            if (ml != null && ml.Count > 0)
            {
                var res = String.Join("\n", ml.Select(x => x.Description));

                if (!string.IsNullOrEmpty(res))
                    MessageBox.Show(res, SolraDex.AlyCE.DescriptorsConfigurator.Localizations.Strings.MsgBoxWarning_Head, MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
            else
                MessageBox.Show(Localizations.Strings.ViewModel_Saving_ErrMsg,
                                                    SolraDex.AlyCE.DescriptorsConfigurator.Localizations.Strings.MsgBoxWarning_Head, MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }

        #endregion

         #region Methods

        /// <summary>
        /// Carica la dialog di selezione dei record da caricare
        /// </summary>
        public void LoadDLRecords()
        {
            ResetError();

            // The handlers are attached to a new instance each time, and the old instance is
            // replaced without unsubscribing.
            DialogContentViewModel = new DLRecordSelectorViewModel();

            (DialogContentViewModel as DLRecordSelectorViewModel).OnCommandOkEvent += new EventHandler(DialogContentViewModel_OKCommand);
            (DialogContentViewModel as DLRecordSelectorViewModel).OnCommandCancelEvent += new EventHandler(DialogContentViewModel_CancelCommand);
            (DialogContentViewModel as DLRecordSelectorViewModel).OnSelectionDoneEvent += new EventHandler(DialogContentViewModel_OKCommand);
        }

        public void LoadEntities()
        {
            DialogContentViewModel = new EntityLoaderSelectorViewModel();

            (DialogContentViewModel as EntityLoaderSelectorViewModel).OnCommandOkEvent += new EventHandler(DialogContentViewModel_OKCommand);
            (DialogContentViewModel as EntityLoaderSelectorViewModel).OnCommandCancelEvent += new EventHandler(DialogContentViewModel_CancelCommand);
            (DialogContentViewModel as EntityLoaderSelectorViewModel).OnSelectionDoneEvent += new EventHandler(DialogContentViewModel_OKCommand);
        }


        private void DialogContentViewModel_CancelCommand(object sender, EventArgs e)
        {
            this.DialogContentViewModel = null;
        }

        /// <summary>
        /// Gestione di pressione del pulsante ok contenuto nella dialog
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DialogContentViewModel_OKCommand(object sender, EventArgs e)
        {
            // The previous selector is cleared first, so after an OK with nothing selected
            // Selector stays null while the dialog remains open.
            Selector = null;

            bool canloadpage = true;

            //E' stato cliccato su un external entity
            if (DialogContentViewModel is EntityLoaderSelectorViewModel)
            {
                if ((DialogContentViewModel as EntityLoaderSelectorViewModel).SelectedProperty != null)
                {
                    this.SelectedEntity = (DialogContentViewModel as EntityLoaderSelectorViewModel).SelectedProperty;
                    // A new entity starts from an empty deserialization level.
                    Selector = new DeserializationLevelSelectorViewModel(SelectedEntity, SelectedEntity.EntityName, string.Empty);
                    canloadpage = true;
                }
                else
                    canloadpage = false;
            }
            //E' stato selezionato un record deserialization level
            else if (DialogContentViewModel is DLRecordSelectorViewModel)
            {
                if ((DialogContentViewModel as DLRecordSelectorViewModel).SelectedProperty != null)
                {
                    _descriptor = (DialogContentViewModel as DLRecordSelectorViewModel).SelectedProperty;

                    // The cast assumes the provider returns an EntityDescriptor for the stored
                    // entity name; a null result makes the next line throw on
                    // SelectedEntity.EntityName.
                    SelectedEntity = (EntityDescriptor)DescriptorProvider.Instance.FindDescriptorsFromRootEntityName(_descriptor.EntityName);

                    Selector = new DeserializationLevelSelectorViewModel(SelectedEntity, SelectedEntity.EntityName, _descriptor.DeserializationLevel);
                    DeserializationName = _descriptor.DeserializationName;

                    canloadpage = true;
                }
                else
                    canloadpage = false;
            }

            // The dialog is closed only if a selection was made; otherwise it stays open so the
            // user can pick again.
            if (canloadpage)
            {
                //Si nasconde la dialog attraverso dialogContentViewModel
                this.DialogContentViewModel = null;
            }
        }


        #endregion

         #region Private Methods

        private async void LoadExternalEntities()
        {
            // Every name returned by the provider must be an EntityDescriptor, or Cast throws
            // InvalidCastException.
            IList<EntityDescriptor> list = DescriptorProvider.Instance.RetrieveEntityNames().Cast<EntityDescriptor>().ToList();
            // ExternalEntities is an auto-property without change notification, so bindings made
            // before this assignment do not see the new collection.
            ExternalEntities = new ObservableCollection<EntityDescriptor>(list);
        }
        #endregion
    }

    #endregion


    #region EnvironmentBaseViewModel

    /// <summary>
    /// Si tratta di una viewmodel base che contiene le funzioni virtuali di creazione, apertura,
    /// cancellazione, chiusura e salvataggio
    /// </summary>
    public class EnvironmentBaseViewModel : BaseViewModel
    {
        /// <summary>
        /// Funzione di creazione
        /// </summary>
        public virtual void Create()
        {
        }

        /// <summary>
        /// Funzione che verifica che si può creare
        /// </summary>
        /// <returns></returns>
        public virtual bool CanCreate()
        {
            return true;
        }

        /// <summary>
        /// Funzione di apertura
        /// </summary>
        public virtual void Open()
        {
        }

        /// <summary>
        /// Funzione che verifica che si può cancellare
        /// </summary>
        /// <returns></returns>
        public virtual bool CanDelete()
        {
            return true;
        }

        /// <summary>
        /// Funzione di cancellazione
        /// </summary>
        /// <returns></returns>
        public virtual bool Delete()
        {
            return true;
        }

        /// <summary>
        /// Funzione che verifica che si può chiudere
        /// </summary>
        /// <returns></returns>
        public virtual bool CanClose()
        {
            return true;
        }

        /// <summary>
        /// Funzione che verifica che si può salvare
        /// </summary>
        /// <returns></returns>
        public virtual bool CanSave()
        {
            return true;
        }

        /// <summary>
        /// Funzione di salvataggio
        /// </summary>
        public virtual void Save()
        {
        }

        /// <summary>
        /// Funzione di visualizzazione messaggio di conferma
        /// </summary>
        /// <param name="msg"></param>
        protected virtual MessageBoxResult ShowMsgNewAction(string msg)
        {
            MessageBoxResult rsltMessageBox = MessageBoxResult.Yes;

            // The default of Yes is always overwritten by the user's answer.
            rsltMessageBox = MessageBox.Show(msg, SolraDex.AlyCE.DescriptorsConfigurator.Localizations.Strings.MsgBoxWarning_Head,
                                             MessageBoxButton.YesNo, MessageBoxImage.Question);

            return rsltMessageBox;
        }
    }

    #endregion
}
