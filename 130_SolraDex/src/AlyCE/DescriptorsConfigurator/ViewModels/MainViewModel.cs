/*
 * Drives the main window of the descriptors configurator. It tracks the current section and hosts
 * one content view model plus an optional dialog view model. It exposes general Open, New, Save
 * and Delete commands that either branch on the section or hand the work to content that is an
 * EnvironmentBaseViewModel, through CanClose, CanCreate, CanSave and CanDelete followed by Open,
 * Create, Save and Delete. Init selects the ComponentGroup section first and then starts the
 * session. Loading and error state go out through SetLoading, ResetLoading and SetError and come
 * back through the WorkingStatusUpdated and ErrorStatusUpdated overrides, which feed the bound
 * indicator properties.
 */
using DevExpress.Xpf.Core;
using System;
using System.Threading.Tasks;
using System.Windows;
using SolraDex.AlyCE.BizDescriptorChecker;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.Tools.Containers;
using SolraDex.AlyCE.Shared.Config;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Shared.Interfaces;
using SolraDex.AlyCE.Components;
using SolraDex.AlyCE.Shared.EntityPresentation;
using SolraDex.AlyCE.Tools.Controls.Core.Helpers;
using SolraDex.AlyCE.Shared.EntityLogging;
using SolraDex.AlyCE.Workflow;
using SolraDex.AlyCE.ViewDescriptorsConfigurator;
using SolraDex.AlyCE.DescriptorsConfigurator.Bootstrapping;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.Environment;
using SolraDex.AlyCE.Config;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class MainViewModel : BaseViewModel
    {
        public MainViewModel()
        {
            // The view model subscribes to its own PropertyChanged. Each time ContentViewModel is
            // set, MainViewModel_PropertyChanged then also raises ShowRangeItemCommands and
            // RangeItemViewModel, which are derived from it and have no setters to notify on their
            // own.
            PropertyChanged += MainViewModel_PropertyChanged;
        }

        #region properties

        private object _contentViewModel;

        private object _dialogContentViewModel;

        /// <summary>
        /// Every assignment raises the change notification, even when the same value is assigned
        /// again, and the self-subscription relies on that to refresh the derived RangeItem
        /// properties.
        /// </summary>
        public object ContentViewModel
        {
            get { return _contentViewModel; }
            set
            {
                _contentViewModel = value;
                OnPropertyChanged("ContentViewModel");
            }
        }

        /// <summary>
        /// Show a control in confirmation area in MainWindow.xaml
        /// </summary>
        public object DialogContentViewModel
        {
            get { return _dialogContentViewModel; }
            set
            {
                // DialogCancelCommandExecuted clears this, and DialogOKCommandCanExecuted looks at
                // its type to decide whether OK is enabled.
                _dialogContentViewModel = value;
                OnPropertyChanged("DialogContentViewModel");
            }
        }

        // To control the progress bar at information editing is being processed
        private bool _isProgressiveBarVisible = false;
        /// <summary>
        /// WorkingStatusUpdated sets this from whether the working notification text is empty.
        /// </summary>
        public bool IsProgressiveBarVisible
        {
            get { return _isProgressiveBarVisible; }
            set
            {
                _isProgressiveBarVisible = value;
                OnPropertyChanged("IsProgressiveBarVisible");
            }
        }


        #endregion

        #region Sections

        public enum Biz_State
        {
            New,
            Load,
            Modified
        }



        /// <summary>
        /// Every section switch in this class reads this field. It is written only through the
        /// CurrentSection setter.
        /// </summary>
        private Helpers.SectionEnum _currentSection;

        /// <summary>
        /// SectionEnum to show command buttons
        /// </summary>
        public Helpers.SectionEnum CurrentSection
        {
            get { return _currentSection; }
            // This setter raises no change notification. SelectSection raises the dependent
            // property names itself after assigning the section.
            set
            {
                _currentSection = value;
            }
        }

        /// <summary>
        /// Returns true if it is in DeserializationLevel section
        /// </summary>
        public bool isDeserializationLevelSection
        {
            get
            {
                return (_currentSection == Helpers.SectionEnum.DeserializationLevel) ? true : false;
            }
        }

        /// <summary>
        /// Validate in BusinessDescriptor SectionEnum
        /// </summary>
        public bool IsBizDescriptorSection
        {
            get
            {
                return (_currentSection == Helpers.SectionEnum.BizView) ? true : false;
            }
        }

        /// <summary>
        /// Validate in ComponentGroup SectionEnum
        /// </summary>
        public bool IsComponentGroupSection
        {
            get
            {
                return (_currentSection == Helpers.SectionEnum.ComponentGroup) ? true : false;
            }
            // The assigned value is discarded, so the getter always follows _currentSection.
            set
            {
                return;
            }
        }

        #endregion


        #region vars for No VIsible buttons bar but available. This Buttons are use in event controls

        /// <summary>
        /// Maps the current section to its localized delete text. Any section without a case
        /// returns string.Empty, which leaves the bound tooltip blank.
        /// </summary>
        public string GeneralDeleteFullDescription
        {
            get
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView: return Strings.MnVM_DelFullDescBiz_Msg;
                    case Helpers.SectionEnum.ComponentGroup: return Strings.MnVM_DelFullDescComps_Msg;
                    case Helpers.SectionEnum.RangeItems: return Strings.MnVM_DelFullDescRangeItem;
                    case Helpers.SectionEnum.DeserializationLevel: return Strings.MnVM_DelFullDescDL;
                    default: return string.Empty;
                }
            }
        }

        /// <summary>
        /// Uses the same section-to-text mapping as the delete description, with the save strings.
        /// </summary>
        public string GeneralSaveFullDescription
        {
            get
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView: return Strings.MnVM_GenSaveTooltipBiz;
                    case Helpers.SectionEnum.ComponentGroup: return Strings.MnVM_GenSaveTooltipComps;
                    case Helpers.SectionEnum.RangeItems: return Strings.MnVM_GenSaveTooltipRangeItem;
                    case Helpers.SectionEnum.DeserializationLevel: return Strings.MnVM_GenSaveTooltipDL;
                    default: return string.Empty;
                }
            }
        }

        public string GeneralNewFullDescription
        {
            get
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView: return Strings.MnVM_GenNewFullDescTooltipBiz;
                    case Helpers.SectionEnum.ComponentGroup: return Strings.MnVM_GenNewFullDescTooltipComps;
                    case Helpers.SectionEnum.RangeItems: return Strings.MnVM_GenNewFullDescTooltipRangeItem;
                    case Helpers.SectionEnum.DeserializationLevel: return Strings.MnVM_GenNewFullDescTooltipDL;
                    default: return string.Empty;
                }
            }
        }

        public string GeneralOpenFullDescription
        {
            get
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView: return Strings.MnVM_GenOpenFullDescTooltipBiz;
                    case Helpers.SectionEnum.ComponentGroup: return Strings.MnVM_GenOpenFullDescTooltipComps;
                    case Helpers.SectionEnum.RangeItems: return Strings.MnVM_GenOpenFullDescTooltipRangeItem;
                    case Helpers.SectionEnum.DeserializationLevel: return Strings.MnVM_GenOpenFullDescTooltipDL;
                    default: return string.Empty;
                }
            }
        }

        /// <summary>
        /// Unlike the other descriptions, this one has no RangeItems case, so it returns
        /// string.Empty in that section. The ComponentGroup and DeserializationLevel cases reuse
        /// the full-delete messages.
        /// </summary>
        public string GeneralDeletePropFullDescription
        {
            get
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView: return Strings.MnVW_BtnDelProp_Hint;
                    case Helpers.SectionEnum.ComponentGroup: return Strings.MnVM_DelFullDescComps_Msg;
                    case Helpers.SectionEnum.DeserializationLevel: return Strings.MnVM_DelFullDescDL;
                    default: return string.Empty;
                }
            }
        }


        // Apply with events:
        // ContentViewModelChanged
        public bool ShowRangeItemCommands
        {
            get
            {
                // 'is' already yields false for null, so this is true only when the content is a
                // RangeItemViewModel instance.
                if (ContentViewModel != null && ContentViewModel is RangeItemViewModel)
                    return true;
                else
                    return false;
            }
        }

        // Apply with events:
        // ContentViewModelChanged
        public object RangeItemViewModel
        {
            get
            {
                // Returns the same content object, typed as object, or null for any other kind of
                // content.
                if (ContentViewModel != null && ContentViewModel is RangeItemViewModel)
                    return ContentViewModel;
                else
                    return null;
            }
        }

        #endregion


        /// <summary>
        /// Because this is async void, callers cannot await it or observe its errors. If the
        /// section already equals ComponentGroup, SelectSection changes nothing and raises no
        /// notifications.
        /// </summary>
        public async void Init()
        {
            // At the start programm, select the section ComponentGroup because it is the first section
            SelectSection(Helpers.SectionEnum.ComponentGroup);

            // Connected System
            await StartSession();
        }

        #region psoap session - Connected NOT Connected application

        /// <summary>
        /// No await appears in the body, so SessionInitialize runs synchronously on the caller's
        /// thread and the returned task is already complete. An exception is caught, the loading
        /// state is reset and the localized session error is shown with ex.Message. The exception
        /// is not rethrown.
        /// </summary>
        public async Task StartSession()
        {
            try
            {
                SetLoading(Strings.MnVM_SetLoad_Session_Msg);

                SessionUtils.SessionInitialize();

                ResetLoading();
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(String.Format(Strings.MnVM_SetError_Session_Msg, ex.Message));
            }
        }

        /// <summary>
        /// Runs synchronously. Because the method is async Task, an exception from SessionTerminate
        /// ends up in the returned task instead of being thrown to the caller.
        /// </summary>
        public async Task DestroySession()
        {
            SessionUtils.SessionTerminate();
        }

        #endregion

        #region Commands

        #region OPEN BIZ COMMAND

        private OldDelegateCommand _openBizCommand;
        /// <summary>
        /// The command is created on first get and cached, so every get returns the same instance.
        /// It shares GeneralOpenCommandCanExecuted, which always returns true.
        /// </summary>
        public OldDelegateCommand GeneralOpenBizCommand
        {
            get
            {
                if (_openBizCommand == null)
                    _openBizCommand = new OldDelegateCommand(GeneralOpenBizCommandExecuted, GeneralOpenCommandCanExecuted);
                return _openBizCommand;
            }
        }

        public void GeneralOpenBizCommandExecuted()
        {
            // Only the ComponentGroup section does any work here, and every other section falls
            // through to the default case.
            switch (_currentSection)
            {
                case Helpers.SectionEnum.ComponentGroup:
                    bool canClose = true;
                    // Content that is an EnvironmentBaseViewModel can refuse to close, and a
                    // refusal makes the command do nothing.
                    if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel)
                        canClose = (ContentViewModel as EnvironmentBaseViewModel).CanClose();

    

                    if (canClose)
                    {

                        // An existing tree is cleared before the new one is built, so it is no
                        // longer the bound content while the list loads.
                        if (ContentViewModel is ComponentGroupTreeViewModel)
                        {
                            ContentViewModel = null;
                        }

                        SetLoading(Strings.MainViewModel_LoadComponnetGroupList);
                        ComponentGroupTreeViewModel componentGroupTreeModel = new ComponentGroupTreeViewModel();
                        // MainViewModel_PropertyChanged acts only when the sender is a
                        // MainViewModel.
                        componentGroupTreeModel.PropertyChanged += MainViewModel_PropertyChanged;
                        // Unlike GeneralOpenCommandExecuted, this initializes synchronously
                        // between SetLoading and ResetLoading and has no exception handler.
                        componentGroupTreeModel.InitializeToOpenBiz();
             
                        ResetLoading();

                        ContentViewModel = componentGroupTreeModel;
                    }
                    break;

                default:
                    break;
            }

        }

        #endregion 

        #region OPEN COMMAND

        private OldDelegateCommand _openCommand;
        public OldDelegateCommand GeneralOpenCommand
        {
            get
            {
                if (_openCommand == null)
                    _openCommand = new OldDelegateCommand(GeneralOpenCommandExecuted, GeneralOpenCommandCanExecuted);
                return _openCommand;
            }
        }

        public bool GeneralOpenCommandCanExecuted()
        {
            return true;

        }

        /// <summary>
        /// The flow is: ask the current content to close, branch on the section to build and load
        /// new content, then call Open() on the result if it is an EnvironmentBaseViewModel. For
        /// BizView there is no case, so the existing content is kept and Open() may be called on it
        /// again.
        /// </summary>
        public async void GeneralOpenCommandExecuted()
        {
            bool go = true;
            if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel)
                go = (ContentViewModel as EnvironmentBaseViewModel).CanClose();

            if (go)
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.ComponentGroup:

                        if (ContentViewModel is ComponentGroupTreeViewModel)
                        {
                            ContentViewModel = null;
                        }

                        try
                        {
                            SetLoading(Strings.MainViewModel_LoadComponnetGroupList);
                            ComponentGroupTreeViewModel componentGroupTreeModel = new ComponentGroupTreeViewModel();
                            componentGroupTreeModel.PropertyChanged += MainViewModel_PropertyChanged;
                            // Because this is awaited, the UI thread is free while the tree loads.
                            // ContentViewModel is assigned only after loading succeeds. On failure
                            // the content stays as it was after the clearing step, and the full
                            // exception text, including the stack, goes to SetError.
                            await componentGroupTreeModel.Initialize();

                            ResetLoading();

                            ContentViewModel = componentGroupTreeModel;
                        }
                        catch (Exception ex)
                        {
                            ResetLoading();
                            SetError(ex.ToString());
                        }

                        break;

                    case Helpers.SectionEnum.RangeItems:

                        // Replaces the content without loading anything, so the range item view
                        // starts from a new instance each time.
                        ContentViewModel = new RangeItemViewModel();

                        break;


                    case Helpers.SectionEnum.DeserializationLevel:

                        // The outer check has already asked CanClose, so in this section CanClose
                        // is called a second time before the content is replaced.
                        if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel && !((ContentViewModel as EnvironmentBaseViewModel).CanClose()))
                            return;

                        if (ContentViewModel != null)
                            ContentViewModel = null;

                        SetLoading(Strings.MainViewModel_LoadComponnetGroupList);
                        DeserializationLevelRecordViewModel deserlevelModel = new DeserializationLevelRecordViewModel();
                        // Loads existing records synchronously. The New command instead calls
                        // LoadEntities on a fresh instance.
                        deserlevelModel.LoadDLRecords();

                        ResetLoading();

                        ContentViewModel = deserlevelModel;

                        break;
                }

                // Runs after every handled case, so the new content is opened only after it has
                // been stored in ContentViewModel.
                if(ContentViewModel is EnvironmentBaseViewModel)
                    (ContentViewModel as EnvironmentBaseViewModel).Open();
            }
        }


      

        #endregion

        #region NEW COMMAND

        private MessageBoxResult ShowMsgNewAction(string msg)
        {
            MessageBoxResult Result = MessageBoxResult.Yes;
            // The initial Yes is always overwritten by the user's Yes or No choice from this
            // question box.
            Result = MessageBox.Show(msg,
                                                             Strings.MsgBoxWarning_Head,
                                                             MessageBoxButton.YesNo,
                                                             MessageBoxImage.Question);
            return Result;
        }

        private OldDelegateCommand _newCommand;
        /// <summary>
        /// Created lazily and cached, the same way as the other general commands.
        /// </summary>
        public OldDelegateCommand GeneralNewCommand
        {
            get
            {
                if (_newCommand == null)
                    _newCommand = new OldDelegateCommand(GeneralNewCommandExecuted, GeneralNewCommandCanExecuted);
                return _newCommand;
            }
        }

        /// <summary>
        /// Content that is an EnvironmentBaseViewModel decides through CanCreate. Otherwise the
        /// command is disabled only in the ComponentGroup section. For example, in RangeItems with
        /// no content it returns true, and in ComponentGroup with no content it returns false.
        /// </summary>
        public bool GeneralNewCommandCanExecuted()
        {
            if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel)
                return (ContentViewModel as EnvironmentBaseViewModel).CanCreate();
            else if (_currentSection == Helpers.SectionEnum.ComponentGroup)
                return false;

            return true;
        }

        /// <summary>
        /// Follows the same close-then-replace flow as GeneralOpenCommandExecuted. The BizView and
        /// ComponentGroup cases do nothing, RangeItems gets a fresh view model, and
        /// DeserializationLevel loads entities instead of records.
        /// </summary>
        public void GeneralNewCommandExecuted()
        {
            bool go = true;
            if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel)
                go = (ContentViewModel as EnvironmentBaseViewModel).CanClose();

            if (go)
            {
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView:
                        break;

                    case Helpers.SectionEnum.ComponentGroup:

                        break;

                    case Helpers.SectionEnum.RangeItems:

                        ContentViewModel = new RangeItemViewModel();

                        break;


                    case Helpers.SectionEnum.DeserializationLevel:

                        // As in the Open command, CanClose is asked a second time here before the
                        // content is replaced.
                        if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel && !((ContentViewModel as EnvironmentBaseViewModel).CanClose()))
                            return;

                        if (ContentViewModel != null)
                            ContentViewModel = null;

                        DeserializationLevelRecordViewModel deserlevelModel = new DeserializationLevelRecordViewModel();
                        deserlevelModel.LoadEntities();

                        ContentViewModel = deserlevelModel;

                        break;
                }
                // This also runs for BizView and ComponentGroup, where the content is not
                // replaced, so Create() is then called on the existing content.
                if (ContentViewModel is EnvironmentBaseViewModel)
                    (ContentViewModel as EnvironmentBaseViewModel).Create();
            }
        }

        #endregion






        /// <summary>
        /// Reacts only to its own ContentViewModel changes. It re-raises the two derived RangeItem
        /// properties so their bindings reread them.
        /// </summary>
        void MainViewModel_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if(sender is MainViewModel)
            {
                if (e.PropertyName.Equals("ContentViewModel"))
                {
                    OnPropertyChanged("ShowRangeItemCommands");
                    OnPropertyChanged("RangeItemViewModel");
                }
            }
        }



        #region SAVE COMMAND

        private OldDelegateCommand _saveBizDescriptorCommand;
        /// <summary>
        /// Cached on first get. The backing field is named for business descriptors, but the
        /// command serves every section.
        /// </summary>
        public OldDelegateCommand GeneralSaveCommand
        {
            get
            {
                if (_saveBizDescriptorCommand == null)
                    _saveBizDescriptorCommand = new OldDelegateCommand(GeneralSaveCommandExecuted, GeneralSaveCommandCanExecuted);
                return _saveBizDescriptorCommand;
            }
        }

        /// <summary>
        /// 'is' is false for null, so on this path the content is non-null and CanSave decides.
        /// Every other path, including both switch cases, returns false.
        /// </summary>
        public bool GeneralSaveCommandCanExecuted()
        {
            if (ContentViewModel is EnvironmentBaseViewModel)
                if (ContentViewModel != null)
                    return (ContentViewModel as EnvironmentBaseViewModel).CanSave();
                else
                    return false;
            else
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView:
                        return false;
                    case Helpers.SectionEnum.ComponentGroup:
                        return false;
                }
            return false;
        }

        /// <summary>
        /// Save() runs synchronously between SetLoading and ResetLoading, and only
        /// EnvironmentBaseViewModel content is saved. Any exception resets loading and shows the
        /// full exception text through SetError.
        /// </summary>
        public async void GeneralSaveCommandExecuted()
        {
            try
            {


                if (ContentViewModel is EnvironmentBaseViewModel)
                {
                    SetLoading(Strings.MainViewModel_SetLoading_SaveMsg);
                    (ContentViewModel as EnvironmentBaseViewModel).Save();
                    ResetLoading();
                }
                else
                    switch (_currentSection)
                    {
                        case Helpers.SectionEnum.BizView:

                            break;
                        case Helpers.SectionEnum.ComponentGroup:

                            break;
                    }
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.ToString());
            }
        }

        #endregion

        #region DELETE

        private OldDelegateCommand _generalDeleteCommand;
        public OldDelegateCommand GeneralDeleteCommand
        {
            get
            {
                if (_generalDeleteCommand == null)
                    _generalDeleteCommand = new OldDelegateCommand(GeneralDeleteCommandExecuted, GeneralDeleteCommandCanExecuted);
                return _generalDeleteCommand;
            }
        }

        /// <summary>
        /// Follows the same rule as save: content that is an EnvironmentBaseViewModel decides
        /// through CanDelete, and everything else returns false.
        /// </summary>
        public bool GeneralDeleteCommandCanExecuted()
        {
            if (ContentViewModel is EnvironmentBaseViewModel)
                if (ContentViewModel != null)
                    return (ContentViewModel as EnvironmentBaseViewModel).CanDelete();
                else
                    return false;
            else
                switch (_currentSection)
                {
                    case Helpers.SectionEnum.BizView:
                        return false;
                    case Helpers.SectionEnum.ComponentGroup:
                        break;
                }
            return false;
        }

        public async void GeneralDeleteCommandExecuted()
        {
            try
            {
                if (ContentViewModel is EnvironmentBaseViewModel)
                {
                    SetLoading(Strings.MainViewModel_SetLoading_DeleteMsg);
                    // The content is cleared only when Delete() reports success. Clearing it also
                    // refreshes the derived RangeItem properties through the self-subscription.
                    if ((ContentViewModel as EnvironmentBaseViewModel).Delete())
                        ContentViewModel = null;
                    ResetLoading();
                }
                else
                    switch (_currentSection)
                    {
                        case Helpers.SectionEnum.BizView:

                            break;
                        case Helpers.SectionEnum.ComponentGroup:

                            break;
                    }
            }
            catch (Exception ex)
            {
                ResetLoading();
                SetError(ex.ToString());
            }
        }
        #endregion

        #region pupop cancel and accept

        private DelegateCommand _dialogCancelCommand;

        public DelegateCommand DialogCancelCommand
        {
            get
            {
                if (_dialogCancelCommand == null)
                    _dialogCancelCommand = new DelegateCommand(DialogCancelCommandExecuted, DialogCancelCommandCanExecuted);
                return _dialogCancelCommand;
            }
        }


        public bool DialogCancelCommandCanExecuted()
        {
            return true;
        }

        public void DialogCancelCommandExecuted()
        {
            // Setting this to null raises DialogContentViewModel, so the confirmation area loses
            // its content.
            DialogContentViewModel = null;
        }

        private DelegateCommand _dialogOKCommand;

        public DelegateCommand DialogOKCommand
        {
            get
            {
                if (_dialogOKCommand == null)
                    _dialogOKCommand = new DelegateCommand(DialogOKCommandExecuted, DialogOKCommandCanExecuted);
                return _dialogOKCommand;
            }
        }

        public bool DialogOKCommandCanExecuted()
        {
            bool returnValue = true;
            // Only a SelectorEventsViewModel dialog can disable OK, through CanConfirm. Any other
            // dialog content, or no dialog at all, leaves OK enabled.
            if (DialogContentViewModel is SelectorEventsViewModel)
                returnValue = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm();

            return returnValue;
        }

        public async void DialogOKCommandExecuted()
        {
        }

        #endregion

        #endregion

        #region Sample helpers

        /// <summary>
        /// Checkin in it you Model need to close
        /// Based on it, MainViewModel change section and call OnPropertyChanged each property that update the visibilty of Buttons
        /// </summary>
        /// <param name="sectionEnum"></param>
        public bool SelectSection(Helpers.SectionEnum sectionEnum)
        {
            // When the section is unchanged, nothing happens and true is returned. When CanClose
            // refuses, the method returns false and leaves both the section and the content as
            // they were.
            bool ableToChange = true;
            if (CurrentSection != sectionEnum)
            {
                if (ContentViewModel != null && ContentViewModel is EnvironmentBaseViewModel)
                    ableToChange = (ContentViewModel as EnvironmentBaseViewModel).CanClose();

                if (ableToChange)
                {
                    // The section is assigned before the notifications are raised, so every
                    // description getter already reads the new section when the bindings refresh.
                    CurrentSection = sectionEnum;

                    // buttons prop
                    OnPropertyChanged("GeneralDeleteFullDescription");
                    OnPropertyChanged("GeneralNewDescription");
                    OnPropertyChanged("GeneralNewFullDescription");
                    OnPropertyChanged("GeneralOpenDescription");
                    OnPropertyChanged("GeneralOpenFullDescription");
                    OnPropertyChanged("GeneralSaveFullDescription");
                    OnPropertyChanged("GeneralDeletePropFullDescription");
                    OnPropertyChanged("OpenComponent");
                    OnPropertyChanged("IsComponentGroupSection");


                    // Clears the content for BizView, ComponentGroup and RangeItems.
                    // DeserializationLevel has no case, so its current content is kept.
                    switch (_currentSection)
                    {
                        case Helpers.SectionEnum.BizView:
                            ContentViewModel = null;

                            break;

                        case Helpers.SectionEnum.ComponentGroup:

                            ContentViewModel = null;

                            break;

                        case Helpers.SectionEnum.RangeItems:

                            ContentViewModel = null;

                            break;

                    }
                }
            }
            return ableToChange;
        }
        #endregion

        #region IMessageControl
        protected override void WorkingStatusUpdated(Tools.Controls.Messaging.WorkingNotificationMessage message)
        {
            base.WorkingStatusUpdated(message);
            // IsLoading is copied directly from the message's IsUIEnabled flag.
            IsLoading = message.IsUIEnabled;

            // An empty notification hides the progress bar. Any other value shows it and becomes
            // LoadingDescription. A null notification compares unequal to "", so it also shows the
            // bar.
            IsProgressiveBarVisible = (message.Notification == "") ? false : true;
            LoadingDescription = message.Notification;
        }

        protected override void ErrorStatusUpdated(Tools.Controls.Messaging.ErrorNotificationMessage message)
        {
            base.ErrorStatusUpdated(message);
            // Uses the same comparison as the working status: empty text clears IsError, and any
            // other text, including null, sets it.
            IsError = (message.Notification == "") ? false : true;
            ErrorDescription = message.Notification;
        }
        #endregion
    }
}
