/*
 * Lists the components of one component group, tracks the selected one and drives a details panel
 * and an empty-panel message from that selection. Setting TreeSelectedItem calls LoadDetailsPanel,
 * which wraps the selection in a SelectedComponent adapter for ComponentDetailsViewModel and sets
 * the message only when nothing is selected. This view model re-raises each change notification
 * from the details view model under the same name, so its own listeners see edits made in the
 * panel. AddComponent and DeleteSelectedComponent change the group's collection, notify
 * CompGroupListTree and then move the selection.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using System.Globalization;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
   public class ComponentGroupListViewModel: BaseViewModel
    {
       IComponentGroup _compGroup;
       IComponent _treeSelectedItem;
       EmptyPropertyInfoViewModel _emptyPropertyInfoViewModel;
       ComponentDetailsViewModel _componentDetailsViewModel;

       public ComponentGroupListViewModel(IComponentGroup compGroup)
       {
           _compGroup = compGroup;
           // Both child view models are still null at this point, so LoadDetailsPanel does nothing
           // here; the call at the end of the constructor, after both exist, sets the empty-panel
           // message.
           TreeSelectedItem = null;
           EmptyPropertyInfoViewModel = new EmptyPropertyInfoViewModel(string.Empty);
           ComponentDetailsViewModel = new ComponentDetailsViewModel(null);
           ComponentDetailsViewModel.PropertyChanged += ComponentDetailsViewModel_PropertyChanged;
           LoadDetailsPanel(TreeSelectedItem);
       }

       #region public properties 
       public EmptyPropertyInfoViewModel EmptyPropertyInfoViewModel
       {
           get { return _emptyPropertyInfoViewModel; }
           set
           {
               _emptyPropertyInfoViewModel = value;
               OnPropertyChanged("EmptyPropertyInfoViewModel");
           }
       }
       public ComponentDetailsViewModel ComponentDetailsViewModel
       {
           get { return _componentDetailsViewModel; }
           set
           {
               _componentDetailsViewModel = value;
               OnPropertyChanged("ComponentDetailsViewModel");
           }
       }
       /// <summary>
       /// Each read builds a new copy of the group's components, so changes to the returned
       /// collection do not reach the group; after changing the group, callers raise
       /// "CompGroupListTree" so bindings read a fresh copy.
       /// </summary>
       public ObservableCollection<IComponent> CompGroupListTree
       {
           get
           {
               return new ObservableCollection<IComponent>(_compGroup.Components);
           }
       }

       public IComponent TreeSelectedItem
       {
           get { return _treeSelectedItem; }
           // No change notification is raised for this property; the details panel and the panel
           // message follow the new value.
           set 
           { 
               _treeSelectedItem = value;
               LoadDetailsPanel(_treeSelectedItem);

           }
       } 
       #endregion public properties

       #region Events handlers

       /// <summary>
       /// Forwards the same property name, such as "ComponentDescription" after an edit in the
       /// panel.
       /// </summary>
       void ComponentDetailsViewModel_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
       {
           OnPropertyChanged(e.PropertyName);
       }

       #endregion

        #region Public methods

        /// <summary>
        /// Returns false only for a duplicate name, after a localized message that includes the
        /// name. When there is no group, nothing is added and the result is still true. After a
        /// successful add, the list is refreshed first and then the new component is selected, so
        /// the details panel shows it.
        /// </summary>
        public bool AddComponent(string name, string description)
       {
           bool esito = true;
           if (_compGroup != null) 
           {
               if (!ExistsComp(name))
               {
                   IComponent c = _compGroup.CreateComponent(name);
                   c.Description = description;
                   _compGroup.Components.Add(c);
                   OnPropertyChanged("CompGroupListTree");
                   TreeSelectedItem = c;
               }
               else
               {
                   MessageBox.Show(string.Format(Strings.ResourceManager.GetString("MnVM_ExistsComp_Msg", CultureInfo.CurrentCulture),name));
                   esito = false;
               }
           }
           return esito;
       }

       bool ExistsComp(string name)
       {
           bool exists=false;
           // string.Equals here is ordinal and case-sensitive, so "Orders" and "orders" count as
           // different names.
           foreach (IComponent c in _compGroup.Components)
           {
               if (c.ComponentName.Equals(name))
               {
                   exists = true;
                   break;
               }
           }
           return exists;
       }

       public void DeleteSelectedComponent()
       {
           // Does nothing when nothing is selected. After removal the selection is cleared, which
           // empties the details panel and shows the message.
           if (_treeSelectedItem != null)
           {
               _compGroup.Components.Remove(TreeSelectedItem);
               OnPropertyChanged("CompGroupListTree");
               TreeSelectedItem = null;
           }
       } 
       #endregion

       #region Private methods

       /// <summary>
       /// Hands the selection to the details panel; the message is set when nothing is selected, empty otherwise.
       /// </summary>
       void LoadDetailsPanel(IComponent selectedNode)
        {
            // SHOW EMPTY PANEL
            if (ComponentDetailsViewModel != null)
            {
                // A new adapter is made for each selection, so values stored only in the adapter
                // do not carry over. A null selection leaves Component null, which makes IsVisible
                // false.
                ComponentDetailsViewModel.Component = selectedNode == null ? null : new SelectedComponent(selectedNode);
                if (_emptyPropertyInfoViewModel != null)
                    _emptyPropertyInfoViewModel.Message = selectedNode == null ?Strings.ResourceManager.GetString("EntDetVM_EmptyPanelMsg", CultureInfo.CurrentCulture) : string.Empty;
            }
        } 

       /// <summary>
       /// The selected component as the details panel reads it; a description edited there is
       /// written to the component.
       /// </summary>
       class SelectedComponent : IComponentDescriptor
       {
           readonly IComponent _component;

           public SelectedComponent(IComponent component)
           {
               _component = component;
           }

           /// <summary>
           /// Writes to the name are ignored; the name always comes from the wrapped component.
           /// </summary>
           public string ComponentName { get { return _component.ComponentName; } set { } }
           public string Description { get { return _component.Description; } set { _component.Description = value; } }
           /// <summary>
           /// Null when the component has no group. Writes are ignored.
           /// </summary>
           public string GroupName { get { return _component.Group != null ? _component.Group.GroupName : null; } set { } }
           /// <summary>
           /// Kept only in this adapter; it is not read from or written to the wrapped component.
           /// </summary>
           public byte CustomizationLevel { get; set; }
       }
        #endregion
    }
}
