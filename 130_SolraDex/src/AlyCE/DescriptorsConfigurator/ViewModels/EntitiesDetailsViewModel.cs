/*
 * Lists one entity descriptor's properties, internal relations and external relations as a flat
 * node list for a tree, and shows a detail panel for the selected node. Setting TreeSelectedItem
 * runs LoadPropertyDetailsPanel, which calls LoadPropertyDetails, LoadRelationDetails or
 * LoadEmptyPanel and records the node kind in _selectedType; DeleteSelectedEntity later switches
 * on that value. Adding a relation opens a dialog view model in DialogContentViewModel, and its OK
 * path creates the relation on the descriptor, rebuilds the list and selects the new node.
 * LoadObjects creates the property and relation detail models only when they are absent and
 * recreates the empty panel model on every call, and the load and build methods expect all three
 * to exist.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Helpers;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.MetaData.Descriptors;
using PropertyDescriptor = SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptor;
using PropertyDescriptorCollection = SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptorCollection;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.MetaData;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Edits go straight into the collections of _entityDescriptor, which is the selected entity
    /// cast to its concrete type. Each add or delete then calls BuildTree so the node list matches
    /// the descriptor again.
    /// </summary>
    public class EntitiesDetailsViewModel : BaseViewModel
    {
        /// <summary>
        /// Kind of the node last loaded into the detail panel. Nothing stands for a heading node,
        /// and DeleteSelectedEntity does nothing when it holds that value.
        /// </summary>
        public enum Entity_Type { Property, InternalRelation, ExternalRelation, Nothing };

        /// <summary>
        /// Only the load methods change this field, so it describes the last node that went through
        /// LoadPropertyDetailsPanel or LoadEmptyPanel, not necessarily the current tree selection.
        /// </summary>
        private Entity_Type _selectedType = Entity_Type.Nothing;

        /// <summary>
        /// Backing flag for IsSelectedProperty; many setters and handlers below overwrite it, so
        /// its value depends on which of them ran last.
        /// </summary>
        private bool isSelectedProperty = false;
        private EntityDescriptor _entityDescriptor;
        private ObservableCollection<IEntityDescriptor> _entityList;
        /// <summary>
        /// Candidate relation targets. NewIntRelation appends each newly created dependent entity
        /// to this list, and NewExternalRelation replaces it with the list the caller passes in.
        /// </summary>
        private List<EntityDescriptor> _externalEntityList;
        private IEntityDescriptor _selectedEntity;
        private GeneralPropertyInfoViewModel _propertyDetailsViewModel;
        private RelationPropertyInfoViewModel _relationPropertyInfoViewModel;
        private EmptyPropertyInfoViewModel _emptyPropertyInfoViewModel;
        private EntitiesDetailsTreeNode _treeSelectedItem;
        /// <summary>
        /// Flat node list; BuildTree replaces it with a new collection instead of editing it in
        /// place.
        /// </summary>
        private ObservableCollection<EntitiesDetailsTreeNode> _bizPropertiesTree;
        /// <summary>
        /// View model of the open dialog, or null when no dialog is open; the cancel handlers and
        /// the successful OK path close the dialog by setting it to null.
        /// </summary>
        private object _dialogContentViewModel;
        private DelegateCommand _dialogCancelCommand;
        private DelegateCommand _dialogOKCommand;

        /// <summary>
        /// Raised with a null sender after the dialog OK path has added a relation node.
        /// </summary>
        public event EventHandler EntityInserted;

        #region Properties
        /// <summary>
        /// The setter raises a change notice on every assignment, even when the value is the same
        /// as before.
        /// </summary>
        public bool IsSelectedProperty
        {
            get
            {
                return isSelectedProperty;
            }
            set
            {
                isSelectedProperty = value;
                this.OnPropertyChanged("IsSelectedProperty");
            }
        }

        /// <summary>
        /// Read-only; the value changes only through _selectedType inside the load methods.
        /// </summary>
        public Entity_Type SelectedType
        {
            get
            {
                return _selectedType;
            }
        }

        /// <summary>
        /// Refers to the same object as SelectedEntity after LoadObjects runs, cast to the concrete
        /// descriptor type.
        /// </summary>
        public EntityDescriptor EntityDescriptor
        {
            get { return _entityDescriptor; }
            set
            {
                _entityDescriptor = value;
                this.OnPropertyChanged("EntityDescriptor");
            }
        }

        public ObservableCollection<IEntityDescriptor> EntityList
        {
            get { return _entityList; }
            set
            {
                _entityList = value; this.OnPropertyChanged("EntityList");
            }
        }

        /// <summary>
        /// Reloads only when the reference changes and the new value is not null: LoadObjects
        /// rebinds the detail models and shows the empty panel, and then BuildTree lists the new
        /// entity's members. Assigning null clears the field but leaves the previous descriptor and
        /// node list in place.
        /// </summary>
        public IEntityDescriptor SelectedEntity
        {
            get { return _selectedEntity; }
            set
            {
                if (_selectedEntity != value)
                {
                    _selectedEntity = value;
                    if (_selectedEntity != null)
                    {
                        IsSelectedProperty = true;
                        LoadObjects(_entityList, _selectedEntity);
                        BuildTree();
                    }
                    this.OnPropertyChanged("IsSelectedProperty");
                    this.OnPropertyChanged("SelectedEntity");
                }
                
            }
        }

        /// <summary>
        /// The setter sets IsSelectedProperty to true whatever is assigned, null included.
        /// </summary>
        public GeneralPropertyInfoViewModel PropertyDetailsViewModel
        {
            get { return _propertyDetailsViewModel; }
            set
            {
                _propertyDetailsViewModel = value;
                IsSelectedProperty = true;
                this.OnPropertyChanged("IsSelectedProperty");
                this.OnPropertyChanged("PropertyDetailsViewModel");
            }
        }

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

        /// <summary>
        /// Created on first read and reused afterwards, so bindings always receive the same command
        /// instance.
        /// </summary>
        public DelegateCommand DialogCancelCommand
        {
            get
            {
                if (_dialogCancelCommand == null)
                {
                    _dialogCancelCommand = new DelegateCommand(this.DialogCancelCommandExecuted, this.DialogCancelCommandCanExecuted);
                }

                return _dialogCancelCommand;
            }
        }

        /// <summary>
        /// Cancel is always available.
        /// </summary>
        public bool DialogCancelCommandCanExecuted()
        {
            return true;
        }

        /// <summary>
        /// Closing the dialog only drops the view model; nothing it edited is applied.
        /// </summary>
        public void DialogCancelCommandExecuted()
        {
            DialogContentViewModel = null;
        }

        /// <summary>
        /// Cancel events from either relation dialog close it the same way the cancel command does.
        /// </summary>
        void NewInternalRelationViewModel_CancelCommand(object sender, EventArgs e)
        {
            DialogContentViewModel = null;
        }

        void NewExternalRelationViewModel_CancelCommand(object sender, EventArgs e)
        {
            DialogContentViewModel = null;
        }
        public DelegateCommand DialogOKCommand
        {
            get
            {
                if (_dialogOKCommand == null)
                {
                    _dialogOKCommand = new DelegateCommand(this.DialogOKCommandExecuted, this.DialogOKCommandCanExecuted);
                }

                return _dialogOKCommand;
            }
        }

        /// <summary>
        /// Enabled by default; only a SelectorEventsViewModel dialog can disable OK, through its
        /// CanConfirm result.
        /// </summary>
        public bool DialogOKCommandCanExecuted()
        {
            bool ret = true;
            if (DialogContentViewModel is SelectorEventsViewModel)
                ret = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm();

            return ret;
        }

        /// <summary>
        /// Ignores every dialog except the two relation dialogs. With the internal dialog, an empty
        /// entity name creates nothing and the dialog stays open. With the external dialog, a
        /// missing selection returns at once, and a selection with a null Entity creates nothing.
        /// </summary>
        public void DialogOKCommandExecuted()
        {
            if (!(DialogContentViewModel is NewInternalRelationViewModel) && !(DialogContentViewModel is NewExternalRelationViewModel))
                return;
            EntitiesDetailsTreeNode newTreeNode = null;
            if (DialogContentViewModel is NewInternalRelationViewModel)
            {
                var dependentEntityName = (DialogContentViewModel as NewInternalRelationViewModel).EntityName;
                var strategy = (DialogContentViewModel as NewInternalRelationViewModel).HierarchyType;
                var baseEntity = (DialogContentViewModel as NewInternalRelationViewModel).BaseEntity;
                if (!string.IsNullOrEmpty(dependentEntityName))
                {
                    var newInternalRelation = NewIntRelation(dependentEntityName, strategy, baseEntity,
                                                         (DialogContentViewModel as NewInternalRelationViewModel)
                                                             .TPHPropertyDescriptor,
                                                         (DialogContentViewModel as NewInternalRelationViewModel).
                                                             TPHDiscriminatorValue);
                    // The node ID is the current node count. BuildTree numbers nodes 0 to n-1, so
                    // the count is the next free ID: four headings plus three properties gives a
                    // count of 7, and the new node gets ID 7.
                    newTreeNode = new EntitiesDetailsTreeNode(_bizPropertiesTree.Count, (int)EntitiesDetailsTreeNode.TreeNodeType.InternalRelations,
                                                              newInternalRelation.PrincipalNavigationPropertyName,
                                                              newInternalRelation);
                }
            }
            else if (DialogContentViewModel is NewExternalRelationViewModel)
            {
                if ((DialogContentViewModel as NewExternalRelationViewModel).SelectedDependantEntityName ==
                    null)
                    return;
                // Entity is the descriptor behind the selected name entry; the cast below requires
                // it to be an EntityDescriptor.
                var dependentEntity = (DialogContentViewModel as NewExternalRelationViewModel).SelectedDependantEntityName.Entity;
                if (dependentEntity != null)
                {
                    var newExternalRelation = NewExtRelation((EntityDescriptor)dependentEntity);
                    newTreeNode = new EntitiesDetailsTreeNode(_bizPropertiesTree.Count, (int)EntitiesDetailsTreeNode.TreeNodeType.ExternalRelations,
                                                              newExternalRelation.PrincipalNavigationPropertyName,
                                                              newExternalRelation);
                }
            }

            // Runs only when a relation was created. BuildTree rebuilds the list from the
            // descriptor, which already holds the new relation. Selecting the node then loads the
            // relation panel through the TreeSelectedItem setter before the dialog closes.
            if (newTreeNode != null)
            {
                _bizPropertiesTree.Add(newTreeNode);
                // Clears the empty-panel message so it does not stay visible next to the new
                // relation's details.
                _emptyPropertyInfoViewModel.Message = string.Empty;
                BuildTree();
                TreeSelectedItem = newTreeNode;
                DialogContentViewModel = null;
                // Null check guards the case where no one has subscribed to the event.
                if (EntityInserted != null)
                {
                    EntityInserted(null, new EventArgs());
                }
            }
        }

        /// <summary>
        /// Dialog OK events run the same logic as the OK command, so both ways of confirming behave
        /// alike.
        /// </summary>
        void NewInternalRelationViewModel_OKCommand(object sender, EventArgs e)
        {
            DialogOKCommandExecuted();
        }

        void NewExternalRelationViewModel_OKCommand(object sender, EventArgs e)
        {
            DialogOKCommandExecuted();
        }

        /// <summary>
        /// Acts only on a PropertyDetailsViewModel notice that arrives while a node is selected and
        /// the detail model has a name value: it copies that name into the selected node so its
        /// label follows the edit. Any other notice from the detail model sets IsSelectedProperty
        /// to false.
        /// </summary>
        void PropertyDetailsViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "PropertyDetailsViewModel" && TreeSelectedItem != null && ((GeneralPropertyInfoViewModel)sender).PropertyNameVal != null)
            {
                TreeSelectedItem.Name = ((GeneralPropertyInfoViewModel)sender).PropertyNameVal;
                IsSelectedProperty = true;
                OnPropertyChanged("BizPropertiesTree");
                OnPropertyChanged("SelectedItem");
                OnPropertyChanged("TreeSelectedItem");
            }
            else
            {
                IsSelectedProperty = false;
            }
            this.OnPropertyChanged("IsSelectedProperty");
        }

        /// <summary>
        /// Sets the flag to true only when no empty panel model exists; it reacts to
        /// IsSelectedProperty notices and to nothing else.
        /// </summary>
        void IsSelectedProperty_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "IsSelectedProperty")
            {
                IsSelectedProperty = EmptyPropertyInfoViewModel == null;
            }
        }

        /// <summary>
        /// When a model is assigned while a node is selected, the node's label becomes the model's
        /// PrincipalNavigationPropertyName. In every other case, null included, IsSelectedProperty
        /// becomes false.
        /// </summary>
        public RelationPropertyInfoViewModel RelationPropertyInfoViewModel
        {
            get { return _relationPropertyInfoViewModel; }
            set
            {
                _relationPropertyInfoViewModel = value;
                if (_relationPropertyInfoViewModel != null && TreeSelectedItem != null)
                {
                    TreeSelectedItem.Name = _relationPropertyInfoViewModel.PrincipalNavigationPropertyName;
                    IsSelectedProperty = true;
                }
                else
                {
                    IsSelectedProperty = false;
                }
                this.OnPropertyChanged("IsSelectedProperty");
                this.OnPropertyChanged("RelationPropertyInfoViewModel");
            }
        }

        /// <summary>
        /// Keeps the tree label in step with edits to the principal navigation name. Any other
        /// notice from the relation model, or one that arrives while the model has no descriptor,
        /// sets IsSelectedProperty to false.
        /// </summary>
        void RelationPropertyInfoViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "PrincipalNavigationPropertyName" && TreeSelectedItem != null && ((RelationPropertyInfoViewModel)sender).RelationDescriptor != null)
            {
                TreeSelectedItem.Name = ((RelationPropertyInfoViewModel)sender).RelationDescriptor.PrincipalNavigationPropertyName;
                IsSelectedProperty = true;
                OnPropertyChanged("BizPropertiesTree");
                OnPropertyChanged("SelectedItem");
                OnPropertyChanged("TreeSelectedItem");
                OnPropertyChanged("BizPropertiesTree");
            }
            else
            {
                IsSelectedProperty = false;
            }
            this.OnPropertyChanged("IsSelectedProperty");
        }

        /// <summary>
        /// Assigning any value, null included, sets IsSelectedProperty to false.
        /// </summary>
        public EmptyPropertyInfoViewModel EmptyPropertyInfoViewModel
        {
            get { return _emptyPropertyInfoViewModel; }
            set { _emptyPropertyInfoViewModel = value; 
                IsSelectedProperty= false;
                OnPropertyChanged("EmptyPropertyInfoViewModel");
                OnPropertyChanged("IsSelectedProperty");
            }
        }

        /// <summary>
        /// Only an EmptyPropertyInfoViewModel notice from the empty panel model clears the flag.
        /// </summary>
        void EmptyPropertyInfoViewModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "EmptyPropertyInfoViewModel")
            {
                IsSelectedProperty = false;
                OnPropertyChanged("IsSelectedProperty");
            }
        }

        /// <summary>
        /// False when nothing is selected; otherwise compares the node's ParentID with 1.
        /// </summary>
        public bool IsTreeNodeProperty
        {
            get {
                if (_treeSelectedItem != null)
                return _treeSelectedItem.ParentID == 1;
                else
                    return false;
            }
        }

        public ObservableCollection<EntitiesDetailsTreeNode> BizPropertiesTree
        {
            get { return _bizPropertiesTree; }
            set { _bizPropertiesTree = value;
                OnPropertyChanged("BizPropertiesTree");
            }
        }

        /// <summary>
        /// After raising notices for several names, this loads the detail panel that matches the
        /// node. A null value loads nothing and leaves _selectedType unchanged.
        /// </summary>
        public EntitiesDetailsTreeNode TreeSelectedItem
        {
            get { return _treeSelectedItem; }
            set
            {
                _treeSelectedItem = value;
                OnPropertyChanged("SelectedItem");
                OnPropertyChanged("TreeSelectedItem");
                OnPropertyChanged("RelationDescriptorName");
                OnPropertyChanged("BizPropertiesTree");

                LoadPropertyDetailsPanel(_treeSelectedItem);
            }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// The fields are set before LoadObjects because creating the relation model reads
        /// _externalEntityList and BuildTree reads _selectedEntity. entityDescriptor must be an
        /// EntityDescriptor, since LoadObjects casts it.
        /// </summary>
        public EntitiesDetailsViewModel(ObservableCollection<IEntityDescriptor> entityDescriptorColl, IEntityDescriptor entityDescriptor, List<EntityDescriptor >externalEntities)
        {
            _entityList = entityDescriptorColl;
            _selectedEntity = entityDescriptor;
            _externalEntityList = externalEntities;
            LoadObjects(entityDescriptorColl, entityDescriptor);
            BuildTree();
        }

        #endregion

        #region Methods

        /// <summary>
        /// Adds a property from a template through the selected entity, which must be an
        /// EntityDescriptor. A key property is also marked as a database key. For a table-per-type
        /// entity with a base class name, the property then becomes nullable and non-key and is
        /// mapped to a table named after the base class.
        /// </summary>
        public void NewProperty(string selectedTemplate, string propertyName)
        {
            PropertyDescriptor newPropertyDescriptor = ((EntityDescriptor)SelectedEntity).AddProperty(selectedTemplate, propertyName);

            if (newPropertyDescriptor.IsKey)
                newPropertyDescriptor.PropertyDBMapDescriptor.IsDbKey = true;

            // in caso di gerarchia di tipo table-per-type all'inserimento di una property la si imposta come AllowDBNull=true, non come chiave e non come TPH
            if (SelectedEntity.HierarchyType == HierarchyType.TablePerType && !string.IsNullOrEmpty(SelectedEntity.TypeInfoDescriptor.BaseClassName))
            {
                newPropertyDescriptor.PropertyDBMapDescriptor.AllowDBNull = true;
                newPropertyDescriptor.PropertyDBMapDescriptor.IsDbKey = false;
                newPropertyDescriptor.IsKey = false;
            }
            // This test lets an empty base class name through, although the test above rejects it.
            // In that case TableName becomes empty while the key and nullability settings stay as
            // they were.
            if (SelectedEntity.HierarchyType == HierarchyType.TablePerType && SelectedEntity.TypeInfoDescriptor.BaseClassName != null)
                newPropertyDescriptor.PropertyDBMapDescriptor.TableName = SelectedEntity.TypeInfoDescriptor.BaseClassName;

            EntitiesDetailsTreeNode newTreeNode = new EntitiesDetailsTreeNode(_bizPropertiesTree.Count, (int)EntitiesDetailsTreeNode.TreeNodeType.Properties, newPropertyDescriptor.PropertyName, newPropertyDescriptor);

            _bizPropertiesTree.Add(newTreeNode);
            _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(_bizPropertiesTree.Count, (int)EntitiesDetailsTreeNode.TreeNodeType.Properties, newPropertyDescriptor.PropertyName, newPropertyDescriptor));
            // Clears the empty-panel message and the relation model's descriptor before the
            // rebuild, so neither is left showing once the new property is selected.
            _emptyPropertyInfoViewModel.Message = string.Empty;
            _relationPropertyInfoViewModel.RelationDescriptor = null;
            BuildTree();
            
            // Selecting the node runs LoadPropertyDetailsPanel, which sets _selectedType to
            // Property and loads the new descriptor into the detail model.
            TreeSelectedItem = newTreeNode;
            OnPropertyChanged("BizPropertiesTree");
        }

        /// <summary>
        /// The dialog gets a new collection holding the current external entities. Its OK and
        /// cancel events come back to the handlers above.
        /// </summary>
        public void NewInternalRelation()
        {
            DialogContentViewModel = new NewInternalRelationViewModel(new ObservableCollection<IEntityDescriptor>(_externalEntityList));
            (DialogContentViewModel as NewInternalRelationViewModel).OnCommandOkEvent += new EventHandler(NewInternalRelationViewModel_OKCommand);
            (DialogContentViewModel as NewInternalRelationViewModel).OnCommandCancelEvent += new EventHandler(NewInternalRelationViewModel_CancelCommand);
        }

        /// <summary>
        /// Adds the edited entity to the given list unless an entity with the same name is already
        /// there. When the edited entity has a BizDescriptor, the biz names must match as well.
        /// This lets the entity choose itself as a relation target. The list is changed in place
        /// and kept as _externalEntityList. The selection-done event also runs the OK path, so
        /// picking an entity confirms straight away.
        /// </summary>
        public void NewExternalRelation(List<EntityDescriptor> externalEntityList)
        {
            if (externalEntityList.FirstOrDefault(X => X.EntityName == _entityDescriptor.EntityName && (_entityDescriptor.BizDescriptor == null || X.BizDescriptor.BizName == _entityDescriptor.BizDescriptor.BizName ) ) == null)
            {
                externalEntityList.Add(_entityDescriptor);
            }
            DialogContentViewModel = new NewExternalRelationViewModel(externalEntityList);
            (DialogContentViewModel as NewExternalRelationViewModel).OnCommandOkEvent += new EventHandler(NewExternalRelationViewModel_OKCommand);
            (DialogContentViewModel as NewExternalRelationViewModel).OnCommandCancelEvent += new EventHandler(NewExternalRelationViewModel_CancelCommand);
            (DialogContentViewModel as NewExternalRelationViewModel).OnSelectionDoneEvent += new EventHandler(NewExternalRelationViewModel_OKCommand);
            _externalEntityList = externalEntityList;
        }

        /// <summary>
        /// Dispatches on _selectedType, the kind of the last loaded node, so the delete method
        /// matches whatever the detail panel last showed.
        /// </summary>
        public void DeleteSelectedEntity()
        {
            switch (_selectedType)
            {
                case Entity_Type.Property:
                    DeleteSelectedProperty();
                    break;
                case Entity_Type.InternalRelation:
                    DeleteSelectedInternalRelation();
                    break;
                case Entity_Type.ExternalRelation:
                    DeleteSelectedExternalRelation();
                    break;
                case Entity_Type.Nothing:
                    break;
            }
        }

        #region Private
        /// <summary>
        /// Points the view at entityDescriptor. The property model is created with the first
        /// property, or with null when there is none, and only if it is absent; the relation model
        /// is likewise created only if absent; the empty panel model is replaced on every call.
        /// Handlers are attached on every call, reused models included. LoadEmptyPanel comes last
        /// because it writes to all three models.
        /// </summary>
        private void LoadObjects(ObservableCollection<IEntityDescriptor> entityDescriptorColl, IEntityDescriptor entityDescriptor)
        {
            EntityDescriptor = (EntityDescriptor)entityDescriptor;

            IPropertyDescriptor selectedProperty = null;
            if (entityDescriptor.Properties != null && entityDescriptor.Properties.Count > 0)
            {
                selectedProperty = entityDescriptor.Properties[0];
            }
            if (PropertyDetailsViewModel == null)
                PropertyDetailsViewModel = new GeneralPropertyInfoViewModel(selectedProperty, EntityDescriptor);

            EmptyPropertyInfoViewModel = new EmptyPropertyInfoViewModel(string.Empty);

            if (RelationPropertyInfoViewModel == null)
                RelationPropertyInfoViewModel = new RelationPropertyInfoViewModel(entityDescriptorColl, null, _externalEntityList);

            PropertyDetailsViewModel.PropertyChanged += PropertyDetailsViewModel_PropertyChanged;
            EmptyPropertyInfoViewModel.PropertyChanged += EmptyPropertyInfoViewModel_PropertyChanged;
            RelationPropertyInfoViewModel.PropertyChanged += RelationPropertyInfoViewModel_PropertyChanged;
            LoadEmptyPanel();
        }

        /// <summary>
        /// Reuses the dependent entity when an internal relation already targets one with the same
        /// name, ignoring case and outer spaces. Otherwise it builds a new entity with
        /// Helper.NewEntity, adds it to the entity list, the external list and both choice lists of
        /// the relation model, and gives it a copy of each key property of this entity, in Order
        /// sequence. The copies are keys mapped to a table named after the new entity.
        /// </summary>
        private IRelationDescriptor NewIntRelation(string dependentEntityName, HierarchyType strategy,
                                                   IEntityDescriptor baseEntity, PropertyDescriptor TPHPropDesc,
                                                   string TPHDescrValue)
        {
            int relEdntityCount = 0;
            EntityDescriptor dependentEntity = CheckRelationEntityExist(_entityDescriptor.InternalRelations, dependentEntityName, ref relEdntityCount);

            if (dependentEntity == null)
            {
                dependentEntity = Helper.NewEntity(dependentEntityName, strategy, baseEntity, TPHPropDesc, TPHDescrValue, (BizDescriptor)_selectedEntity.BizDescriptor);

                EntityList.Add(dependentEntity);
                _externalEntityList.Add(dependentEntity);

                RelationPropertyInfoViewModel.AvailableDependantEntities.Add(dependentEntity);
                
                RelationPropertyInfoViewModel.AvailableDependantEntitiesName.Add(new EntityBizName() { BizName = _entityDescriptor.BizDescriptor.BizName, Entity = dependentEntity, EntityName = dependentEntity.EntityName, Type = RelationPropertyInfoViewModel.Relation_Type.Internal });
                

                foreach (PropertyDescriptor parentKeyProp in _entityDescriptor.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
                {
                    PropertyDescriptor newProp = new PropertyDescriptor();
                    CopyProperty(parentKeyProp, newProp, dependentEntityName, true);
                    dependentEntity.Properties.Add(newProp);
                }
            }
            var internalRelation = _entityDescriptor.AddInternalEntity(dependentEntity, "Principal", "Parent");
            // With earlier relations to the same dependent, the count is appended to the name
            // AddInternalEntity produced: two existing relations add the suffix _2.
            if (relEdntityCount > 0)
            {
                internalRelation.RelationName = string.Format("{0}_{1}", internalRelation.RelationName, relEdntityCount);
            }
            internalRelation.PrincipalNavigationPropertyName = internalRelation.RelationName;

            return internalRelation;
        }

        /// <summary>
        /// For each key of the dependent entity, in Order sequence, this finds this entity's
        /// property with the same name (ignoring case and outer spaces). If there is none, it adds
        /// a non-key, nullable copy mapped to this entity's table. The matched or added properties
        /// become the association properties of the new relation.
        /// </summary>
        private IRelationDescriptor NewExtRelation(EntityDescriptor dependentEntity)
        {
            var keyPropColl = new PropertyDescriptorCollection();

            foreach (PropertyDescriptor localKeyProp in dependentEntity.Properties.Where<PropertyDescriptor>(P => P.IsKey).OrderBy(P => P.Order))
            {
                var tempProp = FindPropertyByName(localKeyProp.PropertyName);
                if (tempProp == null)
                {
                    tempProp = new PropertyDescriptor();
                    CopyProperty(localKeyProp, tempProp, _entityDescriptor.EntityName, false);
                    _entityDescriptor.Properties.Add(tempProp);
                }
                keyPropColl.Add(tempProp);
            }

            int extRelCount = 0;

            EntityDescriptor localExtEntity = CheckRelationEntityExist(_entityDescriptor.ExternalRelations, dependentEntity.EntityName, ref extRelCount);
            // The name is the dependent name and this entity's name joined by an underscore, plus
            // a count for repeats. For a dependent Order on Customer with one earlier relation, it
            // is Order_Customer_1; with none, Order_Customer.
            string relationName = (extRelCount > 0 ? string.Format("{0}_{1}_{2}", dependentEntity.EntityName, _entityDescriptor.EntityName, extRelCount) : string.Format("{0}_{1}", dependentEntity.EntityName, _entityDescriptor.EntityName));

            var newExternalEntityRelation = _entityDescriptor.AddExternalEntity(dependentEntity,
                                                                                relationName,
                                                                                relationName,
                                                                                keyPropColl);
            newExternalEntityRelation.DependentMultiplicity = "*";
            newExternalEntityRelation.PrincipalMultiplicity = "01";
            newExternalEntityRelation.PrincipalNavigationPropertyName = relationName;

            return newExternalEntityRelation;
        }


        /// <summary>
        /// Checks every relation and skips those whose dependent name is null or empty. Names are
        /// compared case-insensitively after trimming. relCount goes up by one for each match,
        /// adding to the caller's starting value. The method returns the last matching dependent,
        /// or null when nothing matches.
        /// </summary>
        private EntityDescriptor CheckRelationEntityExist(RelationDescriptorCollection relationCollection, string entityName, ref int relCount)
        {
            EntityDescriptor selectedEntity = null;
            foreach (var rel in relationCollection)
            {
                if (!string.IsNullOrEmpty(rel.DependentEntityDescriptor.EntityName) && rel.DependentEntityDescriptor.EntityName.ToLower().Trim().Equals(entityName.ToLower().Trim()))
                {
                    selectedEntity = rel.DependentEntityDescriptor;
                    relCount++;
                }
            }
            return selectedEntity;
        }
        /// <summary>
        /// Returns the first property whose name matches, ignoring case and outer spaces, or null
        /// when none does.
        /// </summary>
        private PropertyDescriptor FindPropertyByName(string propertyToFind)
        {
            foreach (PropertyDescriptor prop in _entityDescriptor.Properties)
            {
                if (prop.PropertyName.ToLower().Trim().Equals(propertyToFind.ToLower().Trim()))
                {
                    return prop;
                }
            }
            return null;
        }

        /// <summary>
        /// The key flags come from isKey, not from the source property. Mandatory is always set to
        /// true and AllowDBNull is the opposite of isKey. The mapping is a new object that takes
        /// its field name and database type from the source but uses the given table name.
        /// </summary>
        private void CopyProperty(PropertyDescriptor originalProperty, PropertyDescriptor destProperty, string tableName, bool isKey)
        {
            destProperty.ConcurencyStrategy = originalProperty.ConcurencyStrategy;
            destProperty.DefaultValue = originalProperty.DefaultValue;
            destProperty.Descriptions = originalProperty.Descriptions;
            destProperty.GetModifier = originalProperty.GetModifier;
            destProperty.IsDescription = originalProperty.IsDescription;
            destProperty.IsKey = isKey;
            destProperty.Mandatory = true;
            destProperty.PropertyDBMapDescriptor = new PropertyDBMapDescriptor()
                                                        {
                                                            AllowDBNull = !isKey,
                                                            DbTypeName = originalProperty.PropertyDBMapDescriptor.DbTypeName,
                                                            FieldName = originalProperty.PropertyDBMapDescriptor.FieldName,
                                                            IsDbKey = isKey,
                                                            TableName = tableName
                                                        };
            destProperty.PropertyDomainInfo = originalProperty.PropertyDomainInfo;
            destProperty.PropertyName = originalProperty.PropertyName;
            destProperty.SetModifier = originalProperty.SetModifier;
        }
        
        
        /// <summary>
        /// Builds a blank relation with this entity as principal, a new empty dependent entity,
        /// empty association collections, and Parent as the dependent navigation name.
        /// </summary>
        private IRelationDescriptor NewRelation()
        {
            IRelationDescriptor newRelationDescriptor = new RelationDescriptor();
            newRelationDescriptor.DependentEntityDescriptor = new EntityDescriptor();
            newRelationDescriptor.PrincipalAssociationProperties = new PropertyDescriptorCollection();
            newRelationDescriptor.DependentAssociationProperties = new PropertyDescriptorCollection();
            newRelationDescriptor.PrincipalEntityDescriptor = _entityDescriptor;
            newRelationDescriptor.IsTyped = true;
            newRelationDescriptor.DependentNavigationPropertyName = "";
            newRelationDescriptor.DependentNavigationPropertyName = "Parent";
            newRelationDescriptor.PrincipalMultiplicity = "1";        
            return newRelationDescriptor;
        }

        /// <summary>
        /// Shows the message with the node's name when the node has one, otherwise the generic one.
        /// On Yes, removes the descriptor from the entity and rebuilds the list. The node's
        /// Property is cast to PropertyDescriptor, which holds because _selectedType was set from a
        /// property node.
        /// </summary>
        private void DeleteSelectedProperty()
        {
            if (TreeSelectedItem != null)
            {
                string msg;

                msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name) ? string.Format(Strings.EntDetVM_DelNorPropMsgBox_Msg, TreeSelectedItem.Name) : string.Format(Strings.EntDetVM_DelPropMsgBox_head));

                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    _entityDescriptor.Properties.Remove((PropertyDescriptor)TreeSelectedItem.Property);
                    _bizPropertiesTree.Remove(TreeSelectedItem);
                    OnPropertyChanged("BizPropertiesTree");
                    BuildTree();
                }
            }
        }

        /// <summary>
        /// Counts the relations to the same dependent before removing this one. The dependent
        /// entity leaves EntityList only when the count is at most one, so an entity that other
        /// internal relations still use stays listed.
        /// </summary>
        private void DeleteSelectedInternalRelation()
        {
            if (TreeSelectedItem != null)
            {
                string msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name) ? string.Format(Strings.EntDetVM_DelIntRelMsgBox_Msg, TreeSelectedItem.Name) : string.Format(Strings.EntDetVM_DelIntRelMsgBox_Head));

                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    int relCount = 0;
                    EntityDescriptor dependentEntity = CheckRelationEntityExist(_entityDescriptor.InternalRelations, ((RelationDescriptor)TreeSelectedItem.Property).DependentEntityDescriptor.EntityName, ref relCount);

                    _entityDescriptor.InternalRelations.Remove((RelationDescriptor)TreeSelectedItem.Property);
                    _bizPropertiesTree.Remove(TreeSelectedItem);

                    if (relCount <= 1 && dependentEntity != null)
                    {
                        EntityList.Remove(dependentEntity);
                    }

                    OnPropertyChanged("BizPropertiesTree");
                    BuildTree();
                }
            }
        }

        /// <summary>
        /// When the relation has association properties, a second prompt lists those that are not
        /// keys and that no other external relation uses; on Yes, they are removed from the
        /// principal entity. Answering No to that second prompt still deletes the relation but
        /// keeps the properties.
        /// </summary>
        private void DeleteSelectedExternalRelation()
        {
            if (TreeSelectedItem != null)
            {
                string msg = (!string.IsNullOrEmpty(TreeSelectedItem.Name) ? string.Format(Strings.EntDetVM_DelExtRelMsgBox_Msg, TreeSelectedItem.Name) : string.Format(Strings.EntDetVM_DelExtRelMsgBox_Head));
                if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                {
                    RelationDescriptor relationToDelete = (RelationDescriptor)TreeSelectedItem.Property;
                    if (relationToDelete.PrincipalAssociationProperties.Count > 0)
                    {
                        msg = BuildPropertyRelationDeleteMsg(relationToDelete);
                        if (!msg.Equals(string.Empty))
                        {
                            if (MessageBox.Show(msg, Strings.MsgBoxWarning_Head, MessageBoxButton.YesNo, MessageBoxImage.Question) == MessageBoxResult.Yes)
                            {
                                foreach (var prop in relationToDelete.PrincipalAssociationProperties)
                                {
                                    if (!prop.IsKey && CheckInOtherRelations(relationToDelete, prop))
                                    {
                                        relationToDelete.PrincipalEntityDescriptor.Properties.Remove(prop);
                                    }
                                }
                            }
                        }
                    }
                    _entityDescriptor.ExternalRelations.Remove(relationToDelete);
                    _bizPropertiesTree.Remove(TreeSelectedItem);
                    OnPropertyChanged("BizPropertiesTree");
                    BuildTree();
                }
            }
        }


        /// <summary>
        /// Uses the same filter as the removal loop, so the prompt lists exactly the properties
        /// that would be removed, one per line, followed by the principal entity's name. Returns an
        /// empty string when nothing qualifies, and the caller then skips the second prompt.
        /// </summary>
        private string BuildPropertyRelationDeleteMsg(RelationDescriptor relationToDelete)
        {
            string msg = "Eliminare le proprietà: \n";
            bool msgret = false;
            foreach (var prop in relationToDelete.PrincipalAssociationProperties)
            {
                if (!prop.IsKey && CheckInOtherRelations(relationToDelete, prop))
                {
                    msg += prop.PropertyName + "\n";
                    msgret = true;
                }
            }
            if (msgret)
            {
                return msg + "dalla entità " + relationToDelete.PrincipalEntityDescriptor.EntityName + "?";
            }

            return string.Empty;
        }

        /// <summary>
        /// Returns true when no other external relation of this entity lists the property among its
        /// principal association properties, using Equals. True therefore means the property can be
        /// removed along with the relation.
        /// </summary>
        private bool CheckInOtherRelations(RelationDescriptor relationToRemove, PropertyDescriptor propToCheck)
        {
            foreach (var rel in _entityDescriptor.ExternalRelations)
            {
                if (!rel.Equals(relationToRemove))
                {
                    foreach (var prop in rel.PrincipalAssociationProperties)
                    {
                        if (prop.Equals(propToCheck))
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Clears the empty-panel message and the relation descriptor before loading the property,
        /// so only the property panel has content.
        /// </summary>
        private void LoadPropertyDetails(PropertyDescriptor selectedProperty)
        {
            _emptyPropertyInfoViewModel.Message = string.Empty;
            _relationPropertyInfoViewModel.RelationDescriptor = null;

            _selectedType = Entity_Type.Property;
            _propertyDetailsViewModel.PropertyDescriptor = selectedProperty;
        }


        /// <summary>
        /// Reads _selectedType to choose between internal and external, which is why
        /// LoadPropertyDetailsPanel sets the type before calling this. The last line copies the
        /// dependent navigation name into the descriptor it was read from.
        /// </summary>
        private void LoadRelationDetails(RelationDescriptor selectedRelation)
        {
            _propertyDetailsViewModel.PropertyDescriptor = null;

            _emptyPropertyInfoViewModel.Message = string.Empty;
            _relationPropertyInfoViewModel.RelationType = (_selectedType == Entity_Type.InternalRelation) ? RelationPropertyInfoViewModel.Relation_Type.Internal : RelationPropertyInfoViewModel.Relation_Type.External;
            _relationPropertyInfoViewModel.RelationDescriptor = selectedRelation;

            _relationPropertyInfoViewModel.RelationDescriptorName = selectedRelation.RelationName;
            _relationPropertyInfoViewModel.PrincipalNavigationPropertyName = selectedRelation.PrincipalNavigationPropertyName;
            _relationPropertyInfoViewModel.RelationDescriptor.DependentNavigationPropertyName = selectedRelation.DependentNavigationPropertyName;

        }

        /// <summary>
        /// Clears both detail models and puts back the placeholder message; needs all three models
        /// to exist.
        /// </summary>
        private void LoadEmptyPanel()
        {
            _selectedType = Entity_Type.Nothing;
            _relationPropertyInfoViewModel.RelationDescriptor = null;
            _propertyDetailsViewModel.PropertyDescriptor = null;
            _emptyPropertyInfoViewModel.Message = Strings.EntDetVM_EmptyPanelMsg;
        }

        /// <summary>
        /// Needs _selectedEntity to be non-null. Four Root nodes always come first with IDs 0 to 3:
        /// the entity name and the Properties, Internal relations and External relations headings.
        /// Members follow with consecutive IDs in collection order; two properties and one external
        /// relation give IDs 4 and 5 to the properties and 6 to the relation.
        /// </summary>
        private void BuildTree()
        {
            _bizPropertiesTree = new ObservableCollection<EntitiesDetailsTreeNode>();
            var treeID = 0;

            _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.Root, _selectedEntity.EntityName, null));
            _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.Root, "Properties", null));
            _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.Root, "Internal relations", null));
            _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.Root, "External relations", null));

            if (_entityDescriptor != null)
            {
                foreach (PropertyDescriptor prop in _entityDescriptor.Properties)
                {
                    _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.Properties, prop.PropertyName, prop));
                }

                foreach (RelationDescriptor internalRel in _entityDescriptor.InternalRelations)
                {
                    _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.InternalRelations, internalRel.PrincipalNavigationPropertyName, internalRel));
                }

                foreach (RelationDescriptor externalRel in _entityDescriptor.ExternalRelations)
                {
                    _bizPropertiesTree.Add(new EntitiesDetailsTreeNode(treeID++, (int)EntitiesDetailsTreeNode.TreeNodeType.ExternalRelations, externalRel.PrincipalNavigationPropertyName, externalRel));
                }
            }

            OnPropertyChanged("BizPropertiesTree");
        }


        /// <summary>
        /// ParentID is read as the node kind given to the node constructor. A null node, or a kind
        /// that matches no case, leaves the panel and _selectedType as they were.
        /// </summary>
        private void LoadPropertyDetailsPanel(EntitiesDetailsTreeNode selectedNode)
        {
            if (selectedNode != null)
            {
                switch ((EntitiesDetailsTreeNode.TreeNodeType)selectedNode.ParentID)
                {
                    case EntitiesDetailsTreeNode.TreeNodeType.Properties:
                        _selectedType = Entity_Type.Property;
                        LoadPropertyDetails((PropertyDescriptor)selectedNode.Property);
                        break;
                    case EntitiesDetailsTreeNode.TreeNodeType.InternalRelations:
                        _selectedType = Entity_Type.InternalRelation;
                        LoadRelationDetails((RelationDescriptor)selectedNode.Property);
                        break;
                    case EntitiesDetailsTreeNode.TreeNodeType.ExternalRelations:
                        _selectedType = Entity_Type.ExternalRelation;
                        LoadRelationDetails((RelationDescriptor)selectedNode.Property);
                        break;
                    case EntitiesDetailsTreeNode.TreeNodeType.Root:
                        _selectedType = Entity_Type.Nothing;
                        LoadEmptyPanel();
                        break;
                }
            }
        }
        #endregion

        #endregion
    }
}
