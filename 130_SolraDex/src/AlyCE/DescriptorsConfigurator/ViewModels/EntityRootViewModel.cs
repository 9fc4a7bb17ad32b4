/*
 * Editor view model for one entity descriptor. It exposes the descriptor's name, descriptions,
 * inheritance settings and activation data as bindable properties, writes edits straight into the
 * descriptor, and raises change notifications, with most edits also raising State. The activation
 * class name is stored as namespace, dot and short name, and the view reads and writes only the
 * short name. When the entity has a component name, the namespace and assembly come from the
 * business activation service. Setting EntityRoot runs that lookup and fills a missing class name
 * from the entity name, and the constructor repeats both steps after assigning the entity list,
 * which the base-entity lookup searches by name. A dialog slot holds a selector view model: OK
 * applies a chosen TPH property and cancel discards it.
 */
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Services.Contracts.DTO;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.Services.Contracts.Protocol;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class EntityRootViewModel : BaseViewModel
    {
        /// <summary>
        /// The descriptor under edit. Every bindable property reads and writes through it, and
        /// getters return null or a default while it is null.
        /// </summary>
        private IEntityDescriptor _entityRoot;

        /// <summary>
        /// Candidate entities. BaseEntity searches this list by EntityName to turn the stored base
        /// class name back into a descriptor.
        /// </summary>
        private System.Collections.ObjectModel.ObservableCollection<IEntityDescriptor> _entityList;

        /// <summary>
        /// Only stored and announced by ReadOnly. None of the setters in this class check it.
        /// </summary>
        private bool _readOnlyFlag = false;

        public IEntityDescriptor EntityRoot
        {
            get { return _entityRoot; }
            set
            {
                _entityRoot = value;
                if (_entityRoot != null)
                {
                    // The service namespace is applied first, then the short class name is set
                    // from the entity name under that namespace when no class name is stored.
                    this.UpdateActivation();
                    UpdateActivationFullClassNameIfUnset();
                }

                // Every property derived from the descriptor is announced, so bindings re-read all
                // fields after the descriptor is replaced, including when it becomes null.
                OnPropertyChanged("EntityRoot");
                OnPropertyChanged("EntityList");
                OnPropertyChanged("IsDerivalbe");
                OnPropertyChanged("IsTPH");
                OnPropertyChanged("HierarchyType");
                OnPropertyChanged("IsDerivalbe");
                OnPropertyChanged("EntityNameVal");                
                OnPropertyChanged("ActivationFullClassName");
                OnPropertyChanged("BaseEntity");
                OnPropertyChanged("InheritancePropertyDescriptorName");
                OnPropertyChanged("ShortDescriptions");
                OnPropertyChanged("Description");
                OnPropertyChanged("StandardDescription");
                OnPropertyChanged("LongDescription");
                OnPropertyChanged("BaseClassName");
                OnPropertyChanged("TPHDiscriminatorValue");
                OnPropertyChanged("KeyLevel");
                OnPropertyChanged("EnambledModules");                
            }
        }

        public bool ReadOnly
        {
            get { return _readOnlyFlag; }
            set
            {
                _readOnlyFlag = value;
                OnPropertyChanged("ReadOnly");
            }
        }

        #region Properties
        public string EntityNameVal
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.EntityName;
                }
                return null;
            }
            set
            {
                // The class name follows the entity name only while the two still match. With
                // namespace A.B, class A.B.Order and name Order, renaming to Invoice yields class
                // A.B.Invoice; if the short class name had been changed to OrderImpl, the rename
                // leaves it alone. A null name counts as a match, so the first name given also
                // sets the class name.
                if (_entityRoot.EntityName == null ||_entityRoot.EntityName == ActivationFullClassName) 
                {
                    _entityRoot.EntityName = value;                    
                    UpdateActivationFullClassName();
                }
                else _entityRoot.EntityName = value;

                OnPropertyChanged("EntityNameVal");
                OnPropertyChanged("State");
            }
        }

        public string ShortDescriptions
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.Descriptions.ShortDescription;
                }
                return null;
            }
            set
            {
                _entityRoot.Descriptions.ShortDescription = value;
                OnPropertyChanged("ShortDescriptions");
                OnPropertyChanged("State");
            }
        }

        public string Description
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.Descriptions.Description;
                }
                return null;
            }
            set
            {
                _entityRoot.Descriptions.Description = value;
                OnPropertyChanged("Description");
                OnPropertyChanged("State");
            }
        }

        /// <summary>
        /// Reads and writes the same Descriptions.Description field as Description, so both
        /// bindings show one value. LongDescription below is backed by InfoLine instead.
        /// </summary>
        public string StandardDescription
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.Descriptions.Description;
                }
                return null;
            }
            set
            {
                _entityRoot.Descriptions.Description = value;
                OnPropertyChanged("StandardDescription");
                OnPropertyChanged("State");
            }
        }

        public string LongDescription
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.Descriptions.InfoLine;
                }
                return null;
            }
            set
            {
                _entityRoot.Descriptions.InfoLine = value;
                OnPropertyChanged("LongDescription");
                OnPropertyChanged("State");
            }
        }

        public string BaseClassName
        {
            get
            {
                if (_entityRoot != null && _entityRoot.TypeInfoDescriptor != null)
                {
                    return _entityRoot.TypeInfoDescriptor.BaseClassName;
                }
                return null;
            }
            set
            {
                // When the descriptor or its type info is missing, the write is dropped, but the
                // notifications still fire.
                if (_entityRoot != null && _entityRoot.TypeInfoDescriptor != null)
                {
                    _entityRoot.TypeInfoDescriptor.BaseClassName = value;
                }
                OnPropertyChanged("BaseClassName");
                OnPropertyChanged("State");
            }
        }

        public string TPHDiscriminatorValue
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.TPHDiscriminatorValue;
                }
                return null;
            }
            set
            {
                if (_entityRoot != null)
                {
                    _entityRoot.TPHDiscriminatorValue = value;
                }
                OnPropertyChanged("TPHDiscriminatorValue");
                OnPropertyChanged("State");
            }
        }

        public string KeyLevel
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        public string EnambledModules
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        public string ActivationFullClassName
        {
            get
            {
                if (_entityRoot != null && _entityRoot.TypeInfoDescriptor != null)
                {
                    // Removes every occurrence of the namespace followed by a dot. For a name
                    // built by the setter from A.B and Order, this leaves Order.
                    return _entityRoot.TypeInfoDescriptor.Activation.FullClassName.Replace(_entityRoot.TypeInfoDescriptor.Activation.Namespace + ".", "");
                }
                return null;
            }
            set
            {
                if (_entityRoot != null && _entityRoot.TypeInfoDescriptor != null)
                {
                    // Stores the short name under the current namespace. Changing
                    // ActivationNamespace afterward does not rewrite this value; UpdateActivation
                    // does that by rebuilding from the short name.
                    _entityRoot.TypeInfoDescriptor.Activation.FullClassName = _entityRoot.TypeInfoDescriptor.Activation.Namespace + "." + value;
                }
                OnPropertyChanged("ActivationFullClassName");
                OnPropertyChanged("State");
            }
        }

        public string ActivationAssemblyName
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.TypeInfoDescriptor.Activation.AssemblyName;
                }
                return null;
            }
            set
            {
                _entityRoot.TypeInfoDescriptor.Activation.AssemblyName = value;
                OnPropertyChanged("ActivationAssemblyName");
                OnPropertyChanged("State");
            }
        }

        public string ActivationNamespace
        {
            get
            {
                if (_entityRoot != null)
                {
                    return _entityRoot.TypeInfoDescriptor.Activation.Namespace;
                }
                return null;
            }
            set
            {
                // Changes only the namespace field, so the full class name keeps its old prefix.
                // The ActivationFullClassName getter then strips only the new namespace: with
                // class Old.Order and namespace New, it returns Old.Order.
                _entityRoot.TypeInfoDescriptor.Activation.Namespace = value;
                OnPropertyChanged("ActivationNamespace");
                OnPropertyChanged("State");
            }
        }

        public System.Collections.ObjectModel.ObservableCollection<IEntityDescriptor> EntityList
        {
            get { return _entityList; }
            set
            {
                _entityList = value;
                OnPropertyChanged("EntityList");
            }
        }

        /// <summary>
        /// Any hierarchy type other than None counts as derivable, while IsTPH requires exactly
        /// TPH.
        /// </summary>
        public bool IsDerivalbe
        {
            get
            {
                if (_entityRoot != null)
                    return _entityRoot.HierarchyType != HierarchyType.None;
                return false;
            }
        }

        public bool IsTPH
        {
            get
            {
                if (_entityRoot != null)
                    return _entityRoot.HierarchyType == HierarchyType.TPH;
                return false;
            }
        }

        public HierarchyType HierarchyType
        {
            get
            {
                if (_entityRoot != null)
                    return _entityRoot.HierarchyType;
                return HierarchyType.None;
            }
            set
            {
                // The type is stored first because IsDerivalbe and IsTPH below read it from the
                // descriptor. Moving to None clears the base class name, and moving to any type
                // other than TPH clears the discriminator property and value, so switching from
                // TPH to None clears all three.
                _entityRoot.HierarchyType = value;

                if (!IsDerivalbe)
                {
                    _entityRoot.TypeInfoDescriptor.BaseClassName = null;
                    OnPropertyChanged("BaseEntity");
                }
                if (!IsTPH)
                {
                    _entityRoot.TPHPropertyDescriptor = null;
                    _entityRoot.TPHDiscriminatorValue = null;
                }
                OnPropertyChanged("HierarchyType");
                OnPropertyChanged("IsTPH");
                OnPropertyChanged("EntityRoot");
                OnPropertyChanged("InheritancePropertyDescriptorName");
                OnPropertyChanged("IsDerivalbe");
                OnPropertyChanged("State");
            }
        }

        public IPropertyDescriptor InheritancePropertyDescriptorName
        {
            get
            {
                if (_entityRoot != null)
                    return _entityRoot.TPHPropertyDescriptor;
                return null;
            }
            set
            {
                _entityRoot.TPHPropertyDescriptor = value;
                OnPropertyChanged("InheritancePropertyDescriptorName");
                OnPropertyChanged("State");
            }
        }

        public IEntityDescriptor BaseEntity
        {
            get
            {
                if (_entityRoot != null && _entityRoot.TypeInfoDescriptor != null)
                    return _entityList.FirstOrDefault(X => X.EntityName == _entityRoot.TypeInfoDescriptor.BaseClassName);
                return null;
            }
            set
            {
                // Null is ignored, so the base class cannot be cleared here; the HierarchyType
                // setter clears it when the type becomes None. Only the chosen entity's name is
                // stored, not the descriptor itself.
                if (value != null)
                {
                    _entityRoot.TypeInfoDescriptor.BaseClassName = value.EntityName;
                    OnPropertyChanged("BaseEntity");
                    OnPropertyChanged("State");
                }
            }
        }
        #endregion

        #region Ctor
        public EntityRootViewModel(IEntityDescriptor entityDescriptor, System.Collections.ObjectModel.ObservableCollection<IEntityDescriptor> externalEntityList)
        {
            // The list is assigned before the root so that BaseEntity, which the EntityRoot setter
            // announces, can search it.
            this.EntityList = externalEntityList;
            this.EntityRoot = entityDescriptor;
            if (_entityRoot != null)
            {
                // The EntityRoot setter has already run both updates, and here they run again in
                // the opposite order. A missing class name is filled from the entity name first,
                // and then UpdateActivation moves it under the service namespace.
                UpdateActivationFullClassNameIfUnset();
                UpdateActivation();
            }
        }
        #endregion

        #region private methods

        private void UpdateActivationFullClassName()
        {
            // Goes through the ActivationFullClassName setter, which prefixes the current
            // namespace and leaves the descriptor untouched when type info is missing.
            ActivationFullClassName = _entityRoot.EntityName;
        }

        private void UpdateActivationFullClassNameIfUnset()
        {
            // Short-circuiting keeps Activation from being read when type info is null. An empty
            // short name, as with a stored A.B. under namespace A.B, also counts as unset.
            if (_entityRoot.TypeInfoDescriptor == null
                || string.IsNullOrEmpty(_entityRoot.TypeInfoDescriptor.Activation.FullClassName)
                || string.IsNullOrEmpty(ActivationFullClassName))
            {
                UpdateActivationFullClassName();
            }
        }

        private void UpdateActivation()
        {
            // Without a component name the service is not asked, and the stored namespace and
            // assembly stay as they are.
            if (_entityRoot.BizDescriptor.ComponentName != null)
            {
                // The short name is captured before the namespace changes, because the getter
                // strips only the current namespace. With class Old.Ns.Order under Old.Ns and a
                // service namespace of New.Ns, reading first gives Order and the result
                // New.Ns.Order; reading afterward would give Old.Ns.Order and then
                // New.Ns.Old.Ns.Order.
                string fullClassName = ActivationFullClassName;
                IActivationInfo activationDescription = GetRootDescriptonFromService();

                ActivationNamespace = activationDescription.Namespace;
                ActivationAssemblyName = activationDescription.AssemblyName;
                // Written directly rather than through the setter, so only the class name
                // notification below is raised for it, not State.
                _entityRoot.TypeInfoDescriptor.Activation.FullClassName = activationDescription.Namespace + "." + fullClassName;
                OnPropertyChanged("ActivationFullClassName");
            }
        }

        private IActivationInfo GetRootDescriptonFromService()
        {
            // Looks up the namespace and assembly by the descriptor's business name and component
            // name, using the default application's factory method.
            return ApplicationFactory.DefaultApplication.CreateBizActivationInfo(_entityRoot.BizDescriptor.BizName, _entityRoot.BizDescriptor.ComponentName);
        }
        #endregion

  

        #region Commands

        private DelegateCommand _dialogCancelCommand = null;

        public DelegateCommand DialogCancelCommand
        {
            get
            {
                // Created on first access and cached, so later reads return the same command
                // instance. The other commands follow the same pattern.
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
            // Clearing the slot drops the selector without copying anything into the descriptor.
            DialogContentViewModel = null;
        }

        BaseViewModel _dialogContentViewModel;
        /// <summary>
        /// Holds the view model of the current selector, or null. OK and cancel both reset it to
        /// null after acting.
        /// </summary>
        public BaseViewModel DialogContentViewModel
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

        private DelegateCommand _dialogOKCommand = null;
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
            var res = true;

            // Only a SelectorEventsViewModel can block OK, through its CanConfirm; any other
            // content, or none, allows it.
            if (DialogContentViewModel is SelectorEventsViewModel)
                res = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm();

            return res;
        }
        public void DialogOKCommandExecuted()
        {
            // Only a TPH property selector's choice is applied, through
            // InheritancePropertyDescriptorName so that State is raised. Any other content is just
            // dismissed.
            if (DialogContentViewModel is PropertyTPHSelectorViewModel)
            {
                this.InheritancePropertyDescriptorName = ((PropertyTPHSelectorViewModel)DialogContentViewModel).PropertyDescriptorTPH;
                OnPropertyChanged("entityRootView");
            }
            DialogContentViewModel = null;
        }

        private DelegateCommand _inheritancePropertyDescriptorCommand = null;
        public DelegateCommand InheritancePropertyDescriptorCommand
        {
            get
            {
                if (_inheritancePropertyDescriptorCommand == null)
                    _inheritancePropertyDescriptorCommand = new DelegateCommand(InheritancePropertyDescriptorCommandExecuted, InheritancePropertyDescriptorCommandCanExecuted);
                return _inheritancePropertyDescriptorCommand;
            }
        }

        public bool InheritancePropertyDescriptorCommandCanExecuted()
        {
            return true;
        }

        public void InheritancePropertyDescriptorCommandExecuted()
        {
            // Seeds the selector with the current TPH property and the root. The cast to
            // EntityDescriptor throws InvalidCastException if the root is another
            // IEntityDescriptor implementation.
            DialogContentViewModel = new ViewModels.PropertyTPHSelectorViewModel(_entityRoot.TPHPropertyDescriptor, (EntityDescriptor)_entityRoot);
        }
        #endregion

    }
}
