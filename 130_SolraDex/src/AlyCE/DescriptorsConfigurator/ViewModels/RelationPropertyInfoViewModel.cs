/*
 * Backs a relation-editing dialog in a WPF descriptor configurator. It wraps one
 * IRelationDescriptor and exposes its multiplicities, descriptions, flags, navigation names,
 * dependent entity, association property pairs and deserialization level as bindable properties,
 * and most setters raise "State" after writing. The constructors that take entity collections
 * build a list of EntityBizName entries, tagging the given entities Internal and provider or
 * caller-supplied ones External, and RelationType filters that list for the view. Editing actions
 * open a child view model through DialogContentViewModel and subscribe to its OK, cancel and
 * selection events. DialogOKCommandExecuted or DialogCancelCommandExecuted then apply or drop the
 * child's choice and clear DialogContentViewModel to close it.
 */
using System.Linq;
using EvreRia.AlyCE.DescriptorsConfigurator.Validators;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Threading.Tasks;
using System.Windows;
using DevExpress.Xpf.Editors;
using SolraDex.AlyCE.DescriptorsConfigurator.Helpers;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Presentation;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.DialogControl;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
  public class RelationPropertyInfoViewModel : BaseViewModel
  {
    #region Fields
    /// <summary>
    /// Candidates for External relations. The list starts empty, so LoadAllEntities asks
    /// DescriptorProvider for entity names unless the third constructor passes a non-empty list.
    /// That constructor replaces this instance with the caller's list.
    /// </summary>
    private readonly List<EntityDescriptor> _externalEntities = new List<EntityDescriptor>();

    private enum PropertyAssociation_Type
    {
      Principal,
      Dependent,
    }

    /// <summary>
    /// Tag stored on each EntityBizName. Internal marks entities passed in as entityDescriptorColl,
    /// and External marks entities from the provider or from the externalEntities argument.
    /// RelationType is compared against this tag to filter names and to choose the dependent
    /// multiplicity choices.
    /// </summary>
    public enum Relation_Type
    {
      Internal,
      External,
    }

    #region Fields required for BindingWithComboxes
    /// <summary>
    /// Principal multiplicity choices. A picked value is written unchanged to the descriptor's
    /// PrincipalMultiplicity.
    /// </summary>
    private readonly ObservableCollection<string> _principalMultiplicitySource = new ObservableCollection<string>() { "01", "1" };

    /// <summary>
    /// Internal relations offer two dependent choices, so DMComboxBoxEnabled is true for Internal.
    /// </summary>
    private readonly ObservableCollection<string> _IRDependentMultiplicitySource = new ObservableCollection<string>() { "*", "1" };

    /// <summary>
    /// External relations offer only "*". With one entry, DMComboxBoxEnabled is false and the combo
    /// box is fixed.
    /// </summary>
    private readonly ObservableCollection<string> _ERDependentMultiplicitySource = new ObservableCollection<string>() { "*" };
        
    #endregion

    #region Fields required for BindingWithUI Decorators
    //***--- CONTROL OBBLIGATORIO ---***//
    private bool _readOnlyFlag;
    //***--- CONTROL OBBLIGATORIO ---***//
    #endregion

    #region Fields required for ALL

    private ObservableCollection<IEntityDescriptor> _availableEntities;
    /// <summary>
    /// Created lazily by the AvailableDependantEntitiesName getter. SelectedDependantEntityName
    /// reads this field directly, so there a null means no names have been loaded yet.
    /// </summary>
    private List<EntityBizName> _availableDependantEntitiesName = null;
    private IPropertyDescriptor _selectedPrincipalProperty;
    private IPropertyDescriptor _selectedDependantProperty;
    /// <summary>
    /// The wrapped descriptor that the pass-through properties read and write. Most getters
    /// tolerate null, but several setters dereference it and so need a descriptor to be set.
    /// </summary>
    private IRelationDescriptor _relationDescriptor;
    /// <summary>
    /// Own copy of RelationName, taken in the constructor. It may carry a "*" marker added by
    /// CheckUniqueDescriptionName.
    /// </summary>
    private string _relationDescriptorName;
    private string _principalNavigationPropertyName;
    /// <summary>
    /// Defaults to Internal, the first enum member, until RelationType is set.
    /// </summary>
    private Relation_Type _relationType;

    #region CommandsFields
    private DelegateCommand _dialogCancelCommand;
    private DelegateCommand _dialogOKCommand;
    private object _dialogContentViewModel;
    private DelegateCommand _addPrincipalPropertyCommand;
    private DelegateCommand _delPrincipalPropertyCommand;
    private DelegateCommand _addDependantPropertyCommand;
    private DelegateCommand _delDependantPropertyCommand;
    private DelegateCommand _loadCommand;
    private DelegateCommand _deserializationLevelCommand;
    #endregion
    #endregion

    #endregion

    #region BindingWithComboxes_PrincipalMultiplicity
    public ObservableCollection<string> PrincipalMultiplicitySource
    {
        get
        {
            return this._principalMultiplicitySource;
        }
    }
    #endregion 

    #region BindingWithUI_Required_For_ALL_UsersControls_Decorators
    ///<summary>
    ///***--- CONTROL OBBLIGATORIO ---***.<br />
    /// </summary>
    public bool ReadOnly
    {
        get
        {
            return _readOnlyFlag;
        }
        set
        {
            // Only IsDeserializationLevelEnabled and IsDeserializationNameEnabled read this flag
            // in this class. Changing it raises only "ReadOnly", not those two.
            _readOnlyFlag = value;
            OnPropertyChanged("ReadOnly");
        }
    }
    #endregion

    #region BindingWithUI_Required_For_Relation_UsersControl
    #region Bindings_of_properties_for_LEVEL_1: Collections
    /// <summary>
    /// Reads and writes straight through to the wrapped descriptor. With no descriptor the getter
    /// returns an empty string. A set is ignored without any notification when there is no
    /// descriptor or the value is null.
    /// </summary>
    public string PrincipalMultiplicity
    {
      get
      {
          if (_relationDescriptor != null)
              return _relationDescriptor.PrincipalMultiplicity;
          else
              return string.Empty;
      }
      set
      {
          if (_relationDescriptor != null && value != null)
          {
              _relationDescriptor.PrincipalMultiplicity = value;
              OnPropertyChanged("PrincipalMultiplicity");
              OnPropertyChanged("State");
          }
      }
    }

    /// <summary>
    /// Same pass-through and null handling as PrincipalMultiplicity. The allowed values come from
    /// DependentMultiplicitySource.
    /// </summary>
    public string DependentMultiplicity
    {
      get
      {
          if (_relationDescriptor != null)
              return _relationDescriptor.DependentMultiplicity;
          else
              return string.Empty;
      }
      set
      {
          if (_relationDescriptor != null && value != null)
          {
              _relationDescriptor.DependentMultiplicity = value;
              OnPropertyChanged("DependentMultiplicity");
              OnPropertyChanged("State");
          }
      }
    }
      #endregion

    #region Binding_of_DependantMultiplicity_depending_of_Relational_option_selected
    /// <summary>
    /// Returns the same collection instance for a given type, so the combo box keeps its list while
    /// the type is unchanged. The new empty collection is returned only for a value outside the two
    /// enum members.
    /// </summary>
    public ObservableCollection<string> DependentMultiplicitySource
    {
      get
      {
        switch (_relationType)
        {
          case Relation_Type.Internal:
            return _IRDependentMultiplicitySource;
          case Relation_Type.External:
            return _ERDependentMultiplicitySource;
        }

        return new ObservableCollection<string>();
      }
    }

    /// <summary>
    /// Enabled only when the current type offers more than one choice. Internal has 2 entries and
    /// gives true; External has 1 and gives false.
    /// </summary>
    public bool DMComboxBoxEnabled
    {
      get
      {
        switch (_relationType)
        {
          case Relation_Type.Internal:
            return this._IRDependentMultiplicitySource.Count() > 1;
          case Relation_Type.External:
            return this._ERDependentMultiplicitySource.Count() > 1;
          default:
            return true;
        }
      }
    }
    #endregion

    #region Bindings_of_properties_controls_for_LEVEL_2: Descriptors
    /// <summary>
    /// Exposes the same _availableEntities collection that LoadAllEntities reads to build Internal
    /// names and that CheckUniqueDescriptionName iterates.
    /// </summary>
    public ObservableCollection<IEntityDescriptor> AvailableDependantEntities
    {
      get
      {
        return _availableEntities;
      }
      set
      {
        _availableEntities = value;
        OnPropertyChanged("AvailableDependantEntities");
      }
    }

        /// <summary>
        /// The getter returns null when there is no descriptor or no Descriptions object. The
        /// setter creates Descriptions on the first write so the text has somewhere to be stored.
        /// </summary>
        public string ShortDescriptions
        {
            get
            {
                if (RelationDescriptor != null && RelationDescriptor.Descriptions != null)
                {
                    return RelationDescriptor.Descriptions.ShortDescription;
                }
                return null;
            }
            set
            {
                if (RelationDescriptor.Descriptions == null)
                {
                    RelationDescriptor.Descriptions = new Descriptions();
                }
                RelationDescriptor.Descriptions.ShortDescription = value;
                OnPropertyChanged("ShortDescriptions");
                OnPropertyChanged("State");
            }
        }

    /// <summary>
    /// Description and StandardDescription read and write the same Descriptions.Description field,
    /// so an edit through either one shows through both. Each setter raises only its own name plus
    /// State.
    /// </summary>
    public string Description
    {
        get
        {
            if (RelationDescriptor != null && RelationDescriptor.Descriptions != null)
            {
                return RelationDescriptor.Descriptions.Description;
            }
            return null;
        }
        set
        {
            if (RelationDescriptor.Descriptions == null)
            {
                RelationDescriptor.Descriptions = new Descriptions();
            }
            RelationDescriptor.Descriptions.Description = value;
            OnPropertyChanged("Description");
            OnPropertyChanged("State");
        }
    }

    public string StandardDescription
    {
        get
        {
            if (RelationDescriptor != null && RelationDescriptor.Descriptions != null)
            {
              return RelationDescriptor.Descriptions.Description;
            }
            return null;
        }
        set
        {
            if (RelationDescriptor.Descriptions == null)
            {
              RelationDescriptor.Descriptions = new Descriptions();
            }
            RelationDescriptor.Descriptions.Description = value;
            OnPropertyChanged("StandardDescription");
            OnPropertyChanged("State");
        }
    }

    /// <summary>
    /// Maps to Descriptions.InfoLine and follows the same lazy creation of Descriptions as the
    /// other description setters.
    /// </summary>
    public string LongDescription
    {
        get
        {
            if (RelationDescriptor != null && RelationDescriptor.Descriptions != null)
            {
                return RelationDescriptor.Descriptions.InfoLine;
            }
            return null;
        }
        set
        {
            if (RelationDescriptor.Descriptions == null)
            {
                RelationDescriptor.Descriptions = new Descriptions();
            }
            RelationDescriptor.Descriptions.InfoLine = value;
            OnPropertyChanged("LongDescription");
            OnPropertyChanged("State");
        }
    }
    #endregion

    #region Bindings_of_properties_controls_for_AVAILABLE_Dependant_Entities_NAMES
    /// <summary>
    /// Filters the full name list by the tag set in LoadAllEntities. With RelationType External,
    /// only provider or externalEntities entries appear. A new list is built on each read, and the
    /// RelationType setter raises this name so the view reads it again.
    /// </summary>
    public List<EntityBizName> VisibleDependantEntitiesName
    {
        get
        {
          var ent = AvailableDependantEntitiesName.Where(X => X.Type == RelationType);
          return ent.ToList();
        }
    }

    /// <summary>
    /// The getter creates an empty list on first use so callers can Add without a null check.
    /// LoadAllEntities appends to this list each time it runs and never clears it.
    /// </summary>
    public List<EntityBizName> AvailableDependantEntitiesName
    {
      get
      {
        if (_availableDependantEntitiesName == null) _availableDependantEntitiesName = new List<EntityBizName>();
        return _availableDependantEntitiesName;
      }
      set
      {
        _availableDependantEntitiesName = value;
        OnPropertyChanged("AvailableDependantEntitiesName");
        OnPropertyChanged("VisibleDependantEntitiesName");
      }
    }
    #endregion

    #region Binding_of_Relation_Descriptor
    /// <summary>
    /// Assigning the same instance does nothing. A new non-null descriptor loads its
    /// deserialization levels through AsyncHelper.RunSync, and null clears AvailableDLevels. Every
    /// bound property derived from the descriptor is then raised again so the whole form refreshes.
    /// _relationDescriptorName and _principalNavigationPropertyName are left as they were.
    /// </summary>
    public IRelationDescriptor RelationDescriptor
    {
      get
      {
        return _relationDescriptor;
      }
      set
      {
        if (_relationDescriptor == value) return;
        _relationDescriptor = value;
        if (value == null) AvailableDLevels = null; else AsyncHelper.RunSync(() => LoadRelatedDLevels());
        OnPropertyChanged("SelectedDependantEntityName");
        OnPropertyChanged("PrincipalNavigationPropertyName");
        OnPropertyChanged("RelationDescriptor");
        OnPropertyChanged("RelationDescriptorName");
        OnPropertyChanged("IsVisible");
        OnPropertyChanged("PrincipalMultiplicity");
        OnPropertyChanged("DependentMultiplicity");
        OnPropertyChanged("IsExternalRelationType");
        OnPropertyChanged("DeserializationLevel");
        OnPropertyChanged("LongDescription");
        OnPropertyChanged("ShortDescriptions");
        OnPropertyChanged("Description");
        OnPropertyChanged("StandardDescription");
        OnPropertyChanged("DeserializationLevel");
        OnPropertyChanged("DependentNavigationPropertyName");
        OnPropertyChanged("IsIdentifying");
        OnPropertyChanged("IsSingleInstance");
        OnPropertyChanged("IsTyped");
        OnPropertyChanged("IsFreeExtension");
        OnPropertyChanged("ExcludeForeignKeyOnEntity");
        OnPropertyChanged("TypeName");
      }
    }
      #endregion

    #region Binding_And_State_of_properties_checkbox(FreeExtension,ExcludeFK,Typed)
    /// <summary>
    /// The getter reports false when there is no descriptor. The setter writes straight to the
    /// descriptor, so a descriptor must already be set.
    /// </summary>
    public bool ExcludeForeignKeyOnEntity
    {
        get
        {
            return (RelationDescriptor != null && RelationDescriptor.ExcludeForeignKeyOnEntity);
        }
        set
        {
            RelationDescriptor.ExcludeForeignKeyOnEntity = value;
            OnPropertyChanged("ExcludeForeignKeyOnEntity");
            OnPropertyChanged("State");
        }
    }

    /// <summary>
    /// Same pattern as ExcludeForeignKeyOnEntity: false with no descriptor, and the setter needs
    /// one.
    /// </summary>
    public bool IsFreeExtension
    {
      get
      {
        return (RelationDescriptor != null && RelationDescriptor.IsFreeExtension);
      }
      set
      {
        RelationDescriptor.IsFreeExtension = value;
        OnPropertyChanged("IsFreeExtension");
        OnPropertyChanged("State");
      }
    }

    /// <summary>
    /// Same pattern as ExcludeForeignKeyOnEntity, applied to the descriptor's IsTyped flag.
    /// </summary>
    public bool IsTyped
    {
      get
      {
        return (RelationDescriptor != null && RelationDescriptor.IsTyped);
      }
      set
      {
        RelationDescriptor.IsTyped = value;
        OnPropertyChanged("IsTyped");
        OnPropertyChanged("State");
      }
    }
    #endregion

    #region Binding_of_properties_controls_which_belong_to_IRelationDescriptor_object
    /// <summary>
    /// Returns an empty string with no descriptor. The setter writes through and needs a
    /// descriptor.
    /// </summary>
    public string DependentNavigationPropertyName
    {
      get
      {
        return RelationDescriptor == null ? string.Empty : RelationDescriptor.DependentNavigationPropertyName;
      }
      set
      {
        RelationDescriptor.DependentNavigationPropertyName = value;
        OnPropertyChanged("DependentNavigationPropertyName");
        OnPropertyChanged("State");
      }
    }

    /// <summary>
    /// Unlike the pass-through properties, this keeps its own copy of the name and copies each
    /// write into the descriptor's RelationName. The setter requires a descriptor to be set.
    /// </summary>
    public string RelationDescriptorName
    {
        get
        {
          return _relationDescriptorName;
        }
        set
        {
          _relationDescriptorName = value;
          _relationDescriptor.RelationName = _relationDescriptorName;
          OnPropertyChanged("SelectedDependantEntityName");
          OnPropertyChanged("PrincipalNavigationPropertyName");
          OnPropertyChanged("RelationDescriptorName");
          // Runs before State is raised, so a "*" marker it adds or strips on both the copy and
          // RelationName is already in place when State is notified.
          CheckUniqueDescriptionName();
          OnPropertyChanged("State");
          OnPropertyChanged("RelationDescriptor");
          OnPropertyChanged("IsVisible");
        }
    }

    /// <summary>
    /// The backing field is not set by any constructor, so the getter returns null until this
    /// setter runs, even if the descriptor already holds a name. Each write is copied into the
    /// descriptor.
    /// </summary>
    public string PrincipalNavigationPropertyName
    {
      get
      {
        return _principalNavigationPropertyName;
      }
      set
      {
        _principalNavigationPropertyName = value;
        _relationDescriptor.PrincipalNavigationPropertyName = _principalNavigationPropertyName;
        OnPropertyChanged("PrincipalNavigationPropertyName");
        OnPropertyChanged("SelectedDependantEntityName");
        OnPropertyChanged("RelationDescriptorName");
        OnPropertyChanged("RelationDescriptor");
        OnPropertyChanged("IsVisible");
        OnPropertyChanged("State");
      }
    }
    #endregion

    #region Binding_for_Visible_control_configurator
    /// <summary>
    /// True whenever a descriptor is wrapped. The setters that change the descriptor, its name or
    /// its principal navigation name raise it again.
    /// </summary>
    public bool IsVisible
    {
      get
      {
        return (_relationDescriptor != null);
      }
    }
    #endregion

    #region Binding_for_Relational_option_Radiobuttons
    /// <summary>
    /// Changing the type raises the filtered names, the multiplicity source and the combo's enabled
    /// state, so the view switches between Internal and External options. DependentMultiplicity is
    /// not touched. A "1" chosen under Internal stays on the descriptor after switching to
    /// External, whose source holds only "*".
    /// </summary>
    public Relation_Type RelationType
    {
      get
      {
        return _relationType;
      }
      set
      {
        _relationType = value;
        OnPropertyChanged("RelationType");
        OnPropertyChanged("VisibleDependantEntitiesName");
        OnPropertyChanged("DependentMultiplicitySource");
        OnPropertyChanged("DMComboxBoxEnabled");
        OnPropertyChanged("IsExternalRelationType");
        OnPropertyChanged("State");
      }
    }

    /// <summary>
    /// True only when RelationType is Internal. IsExternalRelationType below is its opposite for
    /// the two enum members.
    /// </summary>
    public bool IsInternalRelationType
    {
      get
      {
          return (_relationType == Relation_Type.Internal || false) ? true : false;
      }
    }

    public bool IsExternalRelationType
    {
      get
      {
        return (_relationType == Relation_Type.External) ? true : false;
      }
    }
    #endregion

    #region Binding_of_Selected_properties_within_UserControl_Relations
    /// <summary>
    /// Prefers the entry matching the descriptor's dependent entity, found by FindNameByEntity,
    /// which also requires the current RelationType tag; this can be null when the current filter
    /// has no match. With no dependent entity, it falls back to the first loaded name without
    /// writing that name to the descriptor.
    /// </summary>
    public EntityBizName SelectedDependantEntityName
    {
      get
      {
        if (_relationDescriptor != null && _relationDescriptor.DependentEntityDescriptor != null)
        {
          return FindNameByEntity(_relationDescriptor.DependentEntityDescriptor);
        }
        else if (_availableDependantEntitiesName != null && _availableDependantEntitiesName.Count > 0)
        {
          return _availableDependantEntitiesName[0];
        }
        else return null;
      }
      // When there is no descriptor or the value is null, only the notifications below fire.
      // Otherwise a missing dependent entity is first filled from value.Entity.
      set
      {
        if (_relationDescriptor != null && value != null)
        {
          if (_relationDescriptor.DependentEntityDescriptor == null) _relationDescriptor.DependentEntityDescriptor = value.Entity;
          // Replaces the dependent entity and clears both association lists when the current
          // entity has no name or its name differs from value.EntityName. Clearing both together
          // keeps principal and dependent pairs aligned by index. Example: current Order and
          // chosen Customer reset the pairs; current Order and chosen Order leave them as they
          // are.
          if (!(_relationDescriptor.DependentEntityDescriptor != null && !string.IsNullOrEmpty(_relationDescriptor.DependentEntityDescriptor.EntityName)) || !_relationDescriptor.DependentEntityDescriptor.EntityName.Equals(value.EntityName))
          {
            _relationDescriptor.DependentEntityDescriptor = value.Entity;
            _relationDescriptor.DependentAssociationProperties.Clear();
            _relationDescriptor.PrincipalAssociationProperties.Clear();
          }
          OnPropertyChanged("State");
        }
        OnPropertyChanged("SelectedDependantEntityName");
        OnPropertyChanged("RelationDescriptor");
      }
    }

    /// <summary>
    /// The current list-box selection that DelPrincipalPropertyCommandExecuted removes. It is a
    /// reference into PrincipalAssociationProperties.
    /// </summary>
    public IPropertyDescriptor SelectedPrincipalProperty
    {
      get
      {
        return _selectedPrincipalProperty;
      }
      set
      {
        _selectedPrincipalProperty = value;
        OnPropertyChanged("SelectedPrincipalProperty");
        OnPropertyChanged("RelationDescriptorName");
        OnPropertyChanged("RelationDescriptor");
      }
    }

    /// <summary>
    /// Selecting a key property also raises RelationDescriptor again so bindings on the descriptor
    /// refresh. Any other selection raises only this property.
    /// </summary>
    public IPropertyDescriptor SelectedDependantProperty
    {
        get
        {
          return _selectedDependantProperty;
        }
        set
        {
          _selectedDependantProperty = value;
          if ((_selectedDependantProperty != null) && _selectedDependantProperty.IsKey)
          {
            OnPropertyChanged("RelationDescriptor");
          }
          OnPropertyChanged("SelectedDependantProperty");
        }
    }
    #endregion

    #region Binding_And_State_of_properties_controls_Deserialization_Level
    public string DeserializationLevel
    {
        get
        {
            return null;

        }
        set
        {
        }
    }

    /// <summary>
    /// Looks up the loaded level whose DeserializationName equals the descriptor's RelatedDLevel
    /// name. The combo box therefore receives the instance held in AvailableDLevels rather than the
    /// descriptor's own object. The result is null when the descriptor, the list or RelatedDLevel
    /// is missing, or when no name matches.
    /// </summary>
    public IAvailableDeserializationLevel DeserializationName
    {
      get
      {
        return (RelationDescriptor != null && AvailableDLevels != null && RelationDescriptor.RelatedDLevel != null) ? AvailableDLevels.FirstOrDefault(d => d.DeserializationName == RelationDescriptor.RelatedDLevel.DeserializationName) : null;
      }
      set
      {
        // Writes only when the value differs by reference from the stored level.
        // IsDeserializationLevelEnabled is then raised because it depends on this value.
        if (RelationDescriptor != null && RelationDescriptor.RelatedDLevel != value)
        {
          RelationDescriptor.RelatedDLevel = value;
          OnPropertyChanged("DeserializationName");
          OnPropertyChanged("IsDeserializationLevelEnabled");
          OnPropertyChanged("State");
        }
      }
    }

    /// <summary>
    /// Filled by LoadRelatedDLevels and set to null when the descriptor is cleared. As an
    /// auto-property, assigning it raises no change notification.
    /// </summary>
    public ObservableCollection<IAvailableDeserializationLevel> AvailableDLevels
    {
      get;
      set;
    }

    /// <summary>
    /// Enabled only while no deserialization name resolves and the form is not read-only.
    /// </summary>
    public bool IsDeserializationLevelEnabled
    {
      get
      {
        return DeserializationName == null && !ReadOnly;
      }
    }

    /// <summary>
    /// DeserializationLevel's getter returns null, so this evaluates to !ReadOnly.
    /// </summary>
    public bool IsDeserializationNameEnabled
    {
      get
      {
        return ((DeserializationLevel == null || DeserializationLevel == string.Empty) && !ReadOnly);
      }
    }
    #endregion

    #region Binding_and_State_of_property_control_TypeName
    /// <summary>
    /// Pass-through to the descriptor's TypeName. The getter returns an empty string when no
    /// descriptor is set.
    /// </summary>
    public string TypeName
    {
      get
      {
        return RelationDescriptor == null ? string.Empty : RelationDescriptor.TypeName;
      }
      set
      {
        RelationDescriptor.TypeName = value;
        OnPropertyChanged("TypeName");
        OnPropertyChanged("State");
      }
    }
    #endregion

    #endregion 

    #region ViewModel_For_Lole_And_Entities_UserControl
    /// <summary>
    /// A null descriptor leaves the view model empty: IsVisible is false and most getters return
    /// defaults. This constructor loads no entity names; the other two do.
    /// </summary>
    public RelationPropertyInfoViewModel(IRelationDescriptor relationDescriptor)
    {
      if (relationDescriptor != null)
      {
        _relationDescriptor = relationDescriptor;
        _relationDescriptorName = relationDescriptor.RelationName; 
      }
    }

    /// <summary>
    /// Copies the incoming items into a new ObservableCollection, so later changes to the caller's
    /// collection do not reach _availableEntities; a null collection throws here. It then loads
    /// Internal names from the copy and External names from the provider.
    /// </summary>
    public RelationPropertyInfoViewModel(ObservableCollection<IEntityDescriptor> entityDescriptorColl, IRelationDescriptor relationDescriptor):this(relationDescriptor)
    {
      _availableEntities = new ObservableCollection<IEntityDescriptor>(entityDescriptorColl);
      LoadAllEntities();
    }

    /// <summary>
    /// Same as the previous constructor, but the caller's external list is stored by reference.
    /// LoadAllEntities may add the first available entity to that caller-owned list. A null or
    /// empty list makes it query the provider instead.
    /// </summary>
    public RelationPropertyInfoViewModel(ObservableCollection<IEntityDescriptor> entityDescriptorColl, IRelationDescriptor relationDescriptor, List<EntityDescriptor> externalEntities)
      : this(relationDescriptor)
    {
      _availableEntities = new ObservableCollection<IEntityDescriptor>(entityDescriptorColl);
      _externalEntities = externalEntities;
      LoadAllEntities();
    }
    #endregion

    #region EventsHandlers_and_EventsRaises_of_DialogControl
    #region DialogCancelCommand_Event
    public DelegateCommand DialogCancelCommand
    {
      get
      {
        // Created on first access and then reused, so the bound button keeps the same command
        // object. The other command properties follow the same pattern.
        if (_dialogCancelCommand == null) _dialogCancelCommand = new DelegateCommand(DialogCancelCommandExecuted, DialogCancelCommandCanExecuted);
        return _dialogCancelCommand;
      }
    }

    public bool DialogCancelCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Clearing DialogContentViewModel closes the child view; nothing the child selected is
    /// applied.
    /// </summary>
    public void DialogCancelCommandExecuted()
    {
      DialogContentViewModel = null;
    }
    #endregion

    #region DialogOKCommand_Event
    public DelegateCommand DialogOKCommand
    {
      get
      {
        if (_dialogOKCommand == null) _dialogOKCommand = new DelegateCommand(DialogOKCommandExecuted, DialogOKCommandCanExecuted);
        return _dialogOKCommand;
      }
    }

    /// <summary>
    /// Only a SelectorEventsViewModel child can block OK, through CanConfirm. Any other child, or
    /// no child, allows it.
    /// </summary>
    public bool DialogOKCommandCanExecuted()
    {
      bool canExecute = true;
      if (DialogContentViewModel is SelectorEventsViewModel) canExecute = (DialogContentViewModel as SelectorEventsViewModel).CanConfirm(); 
      return canExecute;
    }
    /// <summary>
    /// Applies the open child's result. A pair selector needs both sides chosen with the same
    /// GEType. The pair is appended to both lists only when neither property name is already
    /// present, which keeps the lists the same length. A duplicate leaves the dialog open with no
    /// message, while a type mismatch or missing selection shows a localized warning. A
    /// deserialization selector passes its level on and closes.
    /// </summary>
    public void DialogOKCommandExecuted() 
    {
      if (DialogContentViewModel is RelationPropertiesSelectorViewModel)
      {
          if ((((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyDip != null) && ((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyPrinc != null)
          {
              if (AreSamePropertyType(((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyPrinc, (((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyDip)))
              {
                  // Example: principal [Id] with dependent [OrderId]. Choosing Id with CustomerId
                  // is refused because Id is already on the principal side, and the dialog stays
                  // open.
                  if (!AlreadyAddProperty(_relationDescriptor.PrincipalAssociationProperties, (((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyPrinc)) && !AlreadyAddProperty(_relationDescriptor.DependentAssociationProperties, (((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyDip)))
                  {
                      _relationDescriptor.PrincipalAssociationProperties.Add(((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyPrinc);
                      _relationDescriptor.DependentAssociationProperties.Add(((RelationPropertiesSelectorViewModel)DialogContentViewModel).SelectedPropertyDip);
                      OnPropertyChanged("State");
                      DialogContentViewModel = null;
                  }
              }
              else
              {
                  // The warning text and caption are resource strings looked up for the current
                  // culture.
                  var msgAddProperties = string.Format(Localizations.Strings.ResourceManager.GetString("RelPropInfoVM_DialOk_EqualProps_Msg", CultureInfo.CurrentCulture));
                  MessageBox.Show(msgAddProperties, Localizations.Strings.ResourceManager.GetString("MsgBoxWarning_Head", CultureInfo.CurrentCulture),
                      MessageBoxButton.OK, MessageBoxImage.Warning);
              }
          }
          else
          {
              var msgPropertySelect =
                  string.Format(Localizations.Strings.ResourceManager.GetString("RelPropInfoVM_DialOk_SelectedProps_Msg", CultureInfo.CurrentCulture));
              MessageBox.Show(msgPropertySelect, Localizations.Strings.ResourceManager.GetString("MsgBoxWarning_Head", CultureInfo.CurrentCulture),
                  MessageBoxButton.OK, MessageBoxImage.Warning);
          }
      }
      else if (DialogContentViewModel is DeserializationLevelSelectorViewModel)
          {
              this.DeserializationLevel = (DialogContentViewModel as DeserializationLevelSelectorViewModel).DeserializationLevel;
              this.DialogContentViewModel = null;
          }
      
    }

    private void BizDescriptorViewModel_MouseDoubleClick(object sender, EventArgs e)
    {
      DialogOKCommandExecuted();
    }

    /// <summary>
    /// A non-null value shows that child view model in the dialog area, and each completion path
    /// sets it back to null. Each new child gets fresh event subscriptions, and handlers on the
    /// replaced child are not removed.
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

    private void PropertyDescriptorViewModel_OnSelectionDone(object sender, EventArgs e)
    {
      DialogOKCommandExecuted();
    }
    #endregion

    #region AddPrincipalPropertyCommand
    public DelegateCommand AddPrincipalPropertyCommand
    {
      get
      {
        if (_addPrincipalPropertyCommand == null) _addPrincipalPropertyCommand = new DelegateCommand(AddPrincipalPropertyCommandExecuted, AddPrincipalPropertyCommandCanExecuted);
        return _addPrincipalPropertyCommand;
      }
    }

    public bool AddPrincipalPropertyCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Opens a pair selector over both entities' properties and the current association lists. Both
    /// entities must be set, and the casts need concrete EntityDescriptor and
    /// PropertyDescriptorCollection objects or an exception is thrown. OK and selection-done both
    /// go to DialogOKCommandExecuted, which checks the pair.
    /// </summary>
    public void AddPrincipalPropertyCommandExecuted()
    {
      DialogContentViewModel = new RelationPropertiesSelectorViewModel(((EntityDescriptor)_relationDescriptor.PrincipalEntityDescriptor).Properties, (PropertyDescriptorCollection)_relationDescriptor.PrincipalAssociationProperties, ((EntityDescriptor)_relationDescriptor.DependentEntityDescriptor).Properties, (PropertyDescriptorCollection)_relationDescriptor.DependentAssociationProperties);
      (DialogContentViewModel as RelationPropertiesSelectorViewModel).OnCommandCancelEvent += RelationPropertyInfoViewModel_OnCommandCancelEvent;
      (DialogContentViewModel as RelationPropertiesSelectorViewModel).OnCommandOkEvent += RelationPropertyInfoViewModel_OnCommandOkEvent;
      (DialogContentViewModel as RelationPropertiesSelectorViewModel).OnSelectionDoneEvent += RelationPropertyInfoViewModel_OnCommandOkEvent;
    }
    #endregion

    #region DefaultResolver OnEvents
    /// <summary>
    /// Shared by every child dialog so that OK and selection events apply the result in one place.
    /// </summary>
    private void RelationPropertyInfoViewModel_OnCommandOkEvent(object sender, EventArgs e)
    {
        DialogOKCommandExecuted();
    }

    /// <summary>
    /// Shared cancel route, which closes the child without applying anything.
    /// </summary>
    private void RelationPropertyInfoViewModel_OnCommandCancelEvent(object sender, EventArgs e)
    {
        DialogCancelCommandExecuted();
    }
    #endregion

    #region DelPrincipalPropertyCommand
    public DelegateCommand DelPrincipalPropertyCommand
    {
      get
      {
        if (_delPrincipalPropertyCommand == null) _delPrincipalPropertyCommand = new DelegateCommand(DelPrincipalPropertyCommandExecuted, DelPrincipalPropertyCommandCanExecuted);
        return _delPrincipalPropertyCommand;
      }
    }

    public bool DelPrincipalPropertyCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Removes by the principal selection when there is one, otherwise by the dependent selection.
    /// RemovePropertyFromCollection also drops the partner at the same index so the pairs stay
    /// aligned. With neither selected, nothing happens.
    /// </summary>
    public void DelPrincipalPropertyCommandExecuted()
    {
      if (_selectedPrincipalProperty != null)
      {
        RemovePropertyFromCollection(_relationDescriptor.PrincipalAssociationProperties, _relationDescriptor.DependentAssociationProperties, _selectedPrincipalProperty);
        OnPropertyChanged("State");
      }
      else if (_selectedDependantProperty != null)
      {
        RemovePropertyFromCollection(_relationDescriptor.DependentAssociationProperties, _relationDescriptor.PrincipalAssociationProperties, _selectedDependantProperty);
        OnPropertyChanged("State");
      }
    }
    #endregion

    #region AddDependantPropertyCommand
    public DelegateCommand AddDependantPropertyCommand
    {
      get
      {
        if (_addDependantPropertyCommand == null) _addDependantPropertyCommand = new DelegateCommand(AddDependantPropertyCommandExecuted, AddDependantPropertyCommandCanExecuted);
        return _addDependantPropertyCommand;
      }
    }

    public bool AddDependantPropertyCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Opens a single-list property picker over the dependent entity's properties, which needs the
    /// dependent entity to be set. Its selection-done event goes to
    /// PropertyDescriptorViewModel_OnSelectionDone.
    /// </summary>
    public void AddDependantPropertyCommandExecuted()
    {
      DialogContentViewModel = new PropertySelectorViewModel(((EntityDescriptor)_relationDescriptor.DependentEntityDescriptor).Properties);
      (DialogContentViewModel as PropertySelectorViewModel).OnSelectionDoneEvent += PropertyDescriptorViewModel_OnSelectionDone;
    }
    #endregion

    #region DelDependantPropertyCommand
    public DelegateCommand DelDependantPropertyCommand
    {
      get
      {
        if (_delDependantPropertyCommand == null) _delDependantPropertyCommand = new DelegateCommand(DelDependantPropertyCommandExecuted, DelDependantPropertyCommandCanExecuted);
        return _delDependantPropertyCommand;
      }
    }

    public bool DelDependantPropertyCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Same removal as the dependent branch of DelPrincipalPropertyCommandExecuted, but State is
    /// not raised here.
    /// </summary>
    public void DelDependantPropertyCommandExecuted()
    {
        if (_selectedDependantProperty != null)
            RemovePropertyFromCollection(_relationDescriptor.DependentAssociationProperties, _relationDescriptor.PrincipalAssociationProperties, _selectedDependantProperty);
    }
    #endregion

    #region LoadCommand__olnyButton_FOR_LOLE_ARLEADY_OPENED_IN_CONFIGURATOR
    public DelegateCommand LoadCommand
    {
      get
      {
        if (_loadCommand == null) _loadCommand = new DelegateCommand(LoadCommandExecuted, LoadCommandCanExecuted);
        return _loadCommand;
      }
    }

    public bool LoadCommandCanExecuted()
    {
      return true;
    }

    /// <summary>
    /// Runs the same load as the constructors, appending names again to the existing list.
    /// </summary>
    public void LoadCommandExecuted()
    {
      LoadAllEntities();
    }
    #endregion

    #region DeserializationLevelCommand
    public DelegateCommand DeserializationLevelCommand
    {
      get
      {
        if (_deserializationLevelCommand == null) _deserializationLevelCommand = new DelegateCommand(DeserializationLevelCommandExecuted, DeserializationLevelCommandCanExecute);
        return _deserializationLevelCommand;
      }
    }

    public bool DeserializationLevelCommandCanExecute()
    {
      return true;
    }

    /// <summary>
    /// Sets a minimum size before opening the level selector for the dependent entity, passing the
    /// current DeserializationLevel; the dependent entity must be set. OK and selection-done go to
    /// the shared OK route, and cancel goes to the shared cancel route.
    /// </summary>
    public void DeserializationLevelCommandExecuted()
    {
        this.MinHeight = 800d;
        this.MinWidth = 800d;
        DialogContentViewModel = new DeserializationLevelSelectorViewModel((EntityDescriptor)_relationDescriptor.DependentEntityDescriptor, _relationDescriptor.DependentEntityDescriptor.EntityName, DeserializationLevel);
        (DialogContentViewModel as DeserializationLevelSelectorViewModel).OnSelectionDoneEvent += RelationPropertyInfoViewModel_OnCommandOkEvent;
        (DialogContentViewModel as DeserializationLevelSelectorViewModel).OnCommandOkEvent += RelationPropertyInfoViewModel_OnCommandOkEvent;
        (DialogContentViewModel as DeserializationLevelSelectorViewModel).OnCommandCancelEvent += RelationPropertyInfoViewModel_OnCommandCancelEvent;
    }
    #endregion
    #endregion

    #region MethodReusable_ValidateInputKey_CheckUniqueBusinessDescriptor_FindEntity
    /// <summary>
    /// Asks BizDescriptorValidator about each available entity in order. An entity that reports a
    /// message appends one "*" to the name. A clean entity cuts the name back to the text before
    /// its first "*". Example: "Rel1" with one failing entity becomes "Rel1*", and a later clean
    /// check turns "Rel1*" back into "Rel1". Both the copy and RelationName are updated each time.
    /// </summary>
    private void CheckUniqueDescriptionName()
    {
      foreach (var entityDescriptor in _availableEntities)
      {
        var msg = BizDescriptorValidator.CheckUniqueRelationName(entityDescriptor);
        if (!(msg.Equals(string.Empty)))
        {
          _relationDescriptorName += "*";
          _relationDescriptor.RelationName = _relationDescriptorName;
        }
        else if ((_relationDescriptorName != null) && _relationDescriptorName.Contains("*"))
        {
          string[] tempArr = _relationDescriptorName.Split('*');
          _relationDescriptorName = tempArr[0];
          _relationDescriptor.RelationName = _relationDescriptorName;
        }
      }
    }

    /// <summary>
    /// No await occurs in the body, so it completes synchronously. AvailableDLevels is left
    /// unchanged when the descriptor has no dependent entity yet, or when the provider returns
    /// null or an empty list.
    /// </summary>
    private async Task LoadRelatedDLevels()
    {
      if (_relationDescriptor != null && _relationDescriptor.DependentEntityDescriptor != null)
      {
          var dLevels = DescriptorProvider.Instance.GetRelatedDeserializationLevels(_relationDescriptor.DependentEntityDescriptor.EntityName);
          // Each provider entry is copied into a new AvailableDeserializationLevel so the combo
          // box holds objects owned by this view model; DeserializationName matches them by name.
          if (dLevels != null && dLevels.Count > 0)
        AvailableDLevels = new ObservableCollection<IAvailableDeserializationLevel>(dLevels.Select(dLevel => new AvailableDeserializationLevel() { DeserializationLevel = dLevel.DeserializationLevel, DeserializationName = dLevel.DeserializationName }));
      }
    }

    /// <summary>
    /// Because this method is async void, the constructors do not wait on it. Any exception inside
    /// is caught, shown through SetError, and loading is reset. Internal names come from
    /// _availableEntities. External names come from the provider when no external list was given,
    /// otherwise from that list.
    /// </summary>
    private async void LoadAllEntities()
    {
      try
      {
        if (_availableEntities != null && _availableEntities.Count > 0)
        {
          foreach (var ent in AvailableDependantEntities)
          {
            // ent.BizDescriptor is read directly, so an entity without one throws and the load
            // ends through the catch block.
            AvailableDependantEntitiesName.Add(new EntityBizName() { BizName = ent.BizDescriptor.BizName, EntityName = ent.EntityName, Type = Relation_Type.Internal, Entity = ent});
          }
        }

        if (_externalEntities == null || _externalEntities.Count == 0)
        {
            // The loading message covers the RetrieveEntityNames call. Cast is deferred, so each
            // element is cast inside the loop after ResetLoading; an element that is not an
            // EntityDescriptor throws there.
            SetLoading(Localizations.Strings.ResourceManager.GetString("RelPropInfoVM_SetLoad_LoadEnts_Msg", System.Globalization.CultureInfo.CurrentCulture));
          var entityList =
            DescriptorProvider.Instance.RetrieveEntityNames()
              .Cast<EntityDescriptor>();
          ResetLoading();
          foreach (var ent in entityList)
          {
            AvailableDependantEntitiesName.Add(new EntityBizName() { BizName = ent.BizDescriptor.BizName, EntityName = ent.EntityName, Type = Relation_Type.External, Entity = ent });
          }
        }
        else
        {
          if (_availableEntities != null && _availableEntities.Count > 0)
          {
            // True when no external entry has the first available entity's name and, if that
            // entity has a business descriptor, also its business name. In that case the entity is
            // added so it can also be picked as an External dependent. Example: first available
            // Order with external [Customer] gives [Customer, Order].
            var newEntityDescriptor = _externalEntities.FirstOrDefault(X => X.EntityName == _availableEntities[0].EntityName && (_availableEntities[0].BizDescriptor == null || X.BizDescriptor.BizName == _availableEntities[0].BizDescriptor.BizName)) == null;
            if (newEntityDescriptor == true)
                _externalEntities.Add((EntityDescriptor)_availableEntities[0]);
          }
          foreach (var ent in _externalEntities)
          {
            AvailableDependantEntitiesName.Add(new EntityBizName() { BizName = ent.BizDescriptor.BizName, EntityName = ent.EntityName, Type = Relation_Type.External, Entity = ent });
          }
        }
        // Loads levels for the descriptor's current dependent entity, so a view model built by the
        // collection constructors gets AvailableDLevels filled.
        await LoadRelatedDLevels();
      }
      catch (Exception ex)
      {
        SetError(ex.Message);
        ResetLoading();
      }
    }

    private EntityDescriptor FindEntityByName(string name)
    {
      foreach (EntityDescriptor entity in _availableEntities)
      {
        if (entity.EntityName.Equals(name))
        {
          return entity;
        }
      }
      return null;
    }

    /// <summary>
    /// A match needs the same entity name and the current RelationType tag. Business names must
    /// also match unless the entity has no BizDescriptor. Example: an Order entry loaded as
    /// Internal is not found while RelationType is External.
    /// </summary>
    private EntityBizName FindNameByEntity(IEntityDescriptor entity)
    {
        return AvailableDependantEntitiesName.FirstOrDefault(X => X.EntityName == entity.EntityName && X.Type == _relationType && (entity.BizDescriptor == null || X.BizName == entity.BizDescriptor.BizName));
    }
    #endregion

    #region MethodReusable_CheckProperties_ForAdd_RemoveInBinding_With_ListBoxes
    /// <summary>
    /// Detects duplicates by PropertyName with case-sensitive string equality, not by reference.
    /// Two descriptors with the same name therefore count as one.
    /// </summary>
    private bool AlreadyAddProperty(IPropertyDescriptorCollection propertyCollection, IPropertyDescriptor propertyToSearch)
    {
      foreach (var property in propertyCollection)
      {
        if (propertyToSearch.PropertyName == property.PropertyName)
        {
          return true;
        }
      }
      return false;
    }

    /// <summary>
    /// Compares only the GEType of each property's domain info, and both PropertyDomainInfo values
    /// must be non-null.
    /// </summary>
    private bool AreSamePropertyType(IPropertyDescriptor propertyPrinc, IPropertyDescriptor propertyDip)
    {
      return (propertyPrinc.PropertyDomainInfo.GEType == propertyDip.PropertyDomainInfo.GEType) ? true : false;
    }

    /// <summary>
    /// Finds the property by reference in the source list and removes the item at the same index in
    /// the other list, relying on the lists holding parallel pairs. It then removes the property
    /// itself from the source. Example: principal [Id, Code] and dependent [CustId, CustCode];
    /// removing Code finds index 1, drops CustCode, then Code.
    /// </summary>
    private void RemovePropertyFromCollection(IPropertyDescriptorCollection propertySourceCollection, IPropertyDescriptorCollection propertyDestCollection, IPropertyDescriptor propertyToSearch)
    {
      for (int i = 0; i < propertySourceCollection.Count; i++)
      {
        if (propertySourceCollection[i] == propertyToSearch)
        {
          // When the partner index is past the end of the other list, only the source item is
          // removed.
          if (i < propertyDestCollection.Count)
          {
            var removeProp = propertyDestCollection[i];
            propertyDestCollection.Remove(removeProp);
            break;
          }
        }
      }
      // Runs even when no index matched, and the cast needs a concrete PropertyDescriptor.
      propertySourceCollection.Remove((PropertyDescriptor)propertyToSearch);
    }
    #endregion 
  }
}
