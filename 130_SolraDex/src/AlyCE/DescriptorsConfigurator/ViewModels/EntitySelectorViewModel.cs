/*
 * Backs a dialog for defining an entity: its name, whether it derives from a base entity, and, for
 * TPH, the discriminator property and value. Changing HierarchyType clears whatever the new type
 * makes irrelevant and re-notifies every dependent property. A nested dialog, opened by setting
 * DialogContentViewModel, lets the user pick the discriminator property. Its OK command copies the
 * choice back, and both OK and Cancel close the dialog by clearing that property. NewBizViewModel
 * adds a required BizName on top of the same confirmation rules.
 */
using System;
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.Selectors;
using SolraDex.AlyCE.Tools.Controls.SelectorView;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.Presentation.Commands;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class EntitySelectorViewModel : SimpleSelectorViewModel
    {
        #region Fields
        private string _entityName;
        private ObservableCollection<IEntityDescriptor> _entityList;
        private IEntityDescriptor _baseEntity;
        private PropertyDescriptor _TPHPropertyDescriptor;
        private HierarchyType _hierarchyType = HierarchyType.Base;
        private bool _isDerivedEntity;
        private String _TPHDiscriminatorValue;
        #endregion

        #region Property

        private DelegateCommand _dialogCancelCommand;
        private BaseViewModel _dialogContentViewModel;
        private DelegateCommand _dialogOKCommand;

        public string EntityName
        {
            get { return _entityName; }
            set
            {
                _entityName = value;
                OnPropertyChanged("EntityName");
            }
        }

        public ObservableCollection<IEntityDescriptor> EntityList
        {
            get { return _entityList; }
            set
            {
                _entityList = value;
                OnPropertyChanged("EntityList");
            }
        }

        /// <summary>
        /// True for every hierarchy type other than Base, meaning a base entity applies.
        /// </summary>
        public Boolean IsDerivalbe
        {
            get
            {
                return this.HierarchyType != HierarchyType.Base ? true : false;
            }
        }
        public Boolean IsTPH
        {
            get
            {
                return this.HierarchyType == HierarchyType.TPH ? true : false;
            }

        }
        public IEntityDescriptor BaseEntity
        {
            get { return _baseEntity; }
            set
            {
                _baseEntity = value;
                OnPropertyChanged("BaseEntity");
            }
        }
        public HierarchyType HierarchyType
        {
            get { return _hierarchyType; }
            // Leaving a derivable type drops BaseEntity, and leaving TPH drops the discriminator
            // property and value, so neither CanConfirm nor the bound fields keep stale
            // selections.
            set
            {
                _hierarchyType = value;
                if (!IsDerivalbe)
                {
                    BaseEntity = null;
                    OnPropertyChanged("BaseEntity");
                }
                if (!IsTPH)
                {
                    TPHPropertyDescriptor = null;
                    TPHDiscriminatorValue = null;
                }
                OnPropertyChanged("HierarchyType");
                OnPropertyChanged("IsTPH");
                OnPropertyChanged("EntityRoot");
                OnPropertyChanged("TPHPropertyDescriptor");
                OnPropertyChanged("TPHDiscriminatorValue");
                OnPropertyChanged("IsDerivalbe");
            }
        }
        public Boolean IsDerivedEntity
        {
            get { return _isDerivedEntity; }
            set
            {
                _isDerivedEntity = value;
                OnPropertyChanged("IsDerivedEntity");
                OnPropertyChanged("ControlsEnabled");
            }
        }
        /// <summary>
        /// The inverse of IsDerivedEntity, so the editing controls are disabled when the view model
        /// is built from an existing TPH or TPT entity.
        /// </summary>
        public bool ControlsEnabled
        {
            get { return !IsDerivedEntity; }
        }

        public PropertyDescriptor TPHPropertyDescriptor
        {
            get
            {
                return _TPHPropertyDescriptor;
            }
            set
            {
                _TPHPropertyDescriptor = value;
                OnPropertyChanged("TPHPropertyDescriptor");
            }
        }
        public String TPHDiscriminatorValue
        {
            get
            {
                return _TPHDiscriminatorValue;
            }
            set
            {
                _TPHDiscriminatorValue = value;
                OnPropertyChanged("TPHDiscriminatorValue");
            }
        }
        #endregion


        #region Costructor

        public EntitySelectorViewModel(ObservableCollection<IEntityDescriptor> entityList)
        {
            _entityList = entityList;
        }

        /// <summary>
        /// Seeds the dialog from an existing entity. HierarchyType is set first because its setter
        /// clears the base entity and TPH fields, which the switch then fills. For TPH and TPT the
        /// base entity is the list entry with the same EntityName; First throws if there is no
        /// match.
        /// </summary>
        public EntitySelectorViewModel(ObservableCollection<IEntityDescriptor> entityList, EntityDescriptor entityAbstract)
        {
            _entityList = entityList;
            HierarchyType = entityAbstract.HierarchyType;
            switch (entityAbstract.HierarchyType)
            {
                case HierarchyType.Base:
                    {
                        break;
                    }
                case HierarchyType.TPH:
                    {
                        BaseEntity = _entityList.First(X => X.EntityName == entityAbstract.EntityName);
                        TPHPropertyDescriptor = entityAbstract.TPHPropertyDescriptor as PropertyDescriptor;
                        TPHDiscriminatorValue = entityAbstract.TPHDiscriminatorValue;
                        IsDerivedEntity = true;
                        break;
                    }
                case HierarchyType.TPT:
                    {
                        BaseEntity = _entityList.First(X => X.EntityName == entityAbstract.EntityName);
                        IsDerivedEntity = true;
                        break;
                    }
                default:
                    break;
            }
        }
        #endregion


        #region Method

        /// <summary>
        /// Requires a name, plus a discriminator property and a non-empty value when the type is
        /// TPH. For example, name 'Order' with TPH and no property gives false.
        /// </summary>
        public override bool CanConfirm()
        {
            if (String.IsNullOrEmpty(EntityName) || IsTPH && (TPHPropertyDescriptor == null || String.IsNullOrEmpty(TPHDiscriminatorValue)))
                return false;
            else
                return true;
        }

        public DelegateCommand DialogCancelCommand
        {
            get { return _dialogCancelCommand ?? (_dialogCancelCommand = new DelegateCommand(DialogCancelCommandExecuted, DialogCancelCommandCanExecuted)); }
        }

        public bool DialogCancelCommandCanExecuted()
        {
            return true;
        }

        /// <summary>
        /// Cancelling only clears DialogContentViewModel, so any selection made in the nested
        /// dialog is discarded.
        /// </summary>
        public void DialogCancelCommandExecuted()
        {
            DialogContentViewModel = null;
        }
        public BaseViewModel DialogContentViewModel
        {
            get { return _dialogContentViewModel; }
            set
            {
                _dialogContentViewModel = value;
                OnPropertyChanged("DialogContentViewModel");
            }
        }
        public DelegateCommand DialogOKCommand
        {
            get { return _dialogOKCommand ?? (_dialogOKCommand = new DelegateCommand(DialogOKCommandExecuted, DialogOKCommandCanExecuted)); }
        }

        /// <summary>
        /// Defers to the open dialog's CanConfirm when it is a SelectorEventsViewModel; any other
        /// content, or none, allows OK.
        /// </summary>
        public bool DialogOKCommandCanExecuted()
        {
            bool toret = true;
            if (DialogContentViewModel is SelectorEventsViewModel)
                toret = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm();
            return toret;
        }

        /// <summary>
        /// Only a TPH property selector has a result to copy back. The 'as' cast yields null unless
        /// the selection is a PropertyDescriptor, so TPHPropertyDescriptor may become null.
        /// </summary>
        public void DialogOKCommandExecuted()
        {
            if (DialogContentViewModel as PropertyTPHSelectorViewModel != null)
            {
                TPHPropertyDescriptor = ((PropertyTPHSelectorViewModel)DialogContentViewModel).PropertyDescriptorTPH as PropertyDescriptor;
            }
            DialogContentViewModel = null;
        }
        private DelegateCommand _TPHPropertyDescriptorCommand;
        public DelegateCommand TPHPropertyDescriptorCommand { get { return _TPHPropertyDescriptorCommand ?? (_TPHPropertyDescriptorCommand = new DelegateCommand(TPHPropertyDescriptorCommandExecuted, TPHPropertyDescriptorCommandCanExecuted)); } }
        public bool TPHPropertyDescriptorCommandCanExecuted()
        {
            return true;
        }
        /// <summary>
        /// Builds a default descriptor from the current entity name and BaseEntity's BizNames, so
        /// BaseEntity must be set first. It then opens the selector with the current property.
        /// </summary>
        public void TPHPropertyDescriptorCommandExecuted()
        {
            EntityDescriptor entityDescriptor = EntityDescriptor.MakeDefaultDescriptor(_entityName, BaseEntity.BizNames.ToList());
            DialogContentViewModel = new PropertyTPHSelectorViewModel(TPHPropertyDescriptor, entityDescriptor);
        }

    }
    #endregion

    public class NewBizViewModel : EntitySelectorViewModel
    {
        public NewBizViewModel(ObservableCollection<IEntityDescriptor> entityList)
            : base(entityList) { }

        private string _bizName;
        public string BizName
        {
            get { return _bizName; }
            set
            {
                _bizName = value;
                OnPropertyChanged("BizName");
            }
        }

        #region public methods

        /// <summary>
        /// BizName is checked before the base rules, so an empty BizName fails even when every
        /// entity field is valid.
        /// </summary>
        public override bool CanConfirm()
        {
            if (String.IsNullOrEmpty(_bizName))
                return false;
            else
            {
                if (base.CanConfirm())
                    return true;

                else return false;
            }
        }
        #endregion
    }

}
