/*
 * Lets the user pick one external entity as the dependant side of a new relation. The constructor
 * turns each given EntityDescriptor into an EntityBizName tagged as External and fills the list
 * the view binds to. The chosen entry is read back through SelectedDependantEntityName, and
 * CanConfirm requires it to be set. Errors while loading go to SetError and ResetLoading instead
 * of leaving the constructor.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

#endregion

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class NewExternalRelationViewModel : SimpleSelectorViewModel
    {
        private EntityBizName _selectedDependantEntityName;
        private List<EntityBizName> _availableDependantEntitiesName = new List<EntityBizName>();

        public List<EntityBizName> AvailableDependantEntitiesName
        {
            get { return _availableDependantEntitiesName; }
            set
            {
                _availableDependantEntitiesName = value;
                OnPropertyChanged("AvailableDependantEntitiesName");
            }
        }

        public EntityBizName SelectedDependantEntityName
        {
            get { return _selectedDependantEntityName; }
            set
            {
                _selectedDependantEntityName = value;
                OnPropertyChanged("SelectedDependantEntityName");
            }
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public NewExternalRelationViewModel(List<EntityDescriptor> externalEntityList)
        {
            LoadAllEntities(externalEntityList);
        }

        private void LoadAllEntities(List<EntityDescriptor> externalEntityList)
        {   
           // If a descriptor fails part way, for example one with a null BizDescriptor, the
           // entries already added stay in the list.
           try
           {
               foreach (EntityDescriptor e in externalEntityList)
               {
                   // Entity keeps the whole descriptor, so whoever reads the selection gets the
                   // entity itself and not just its names.
                   _availableDependantEntitiesName.Add(new EntityBizName { BizName = e.BizDescriptor.BizName, EntityName = e.EntityName, Type = RelationPropertyInfoViewModel.Relation_Type.External, Entity = e});
               }
               // The list is filled through the field, which bypasses the setter, so the change
               // notification has to be raised here.
               OnPropertyChanged("AvailableDependantEntitiesName");
           }
           catch (Exception ex)
           {               
               SetError(ex.Message);
               ResetLoading();
           }
        }

        public override bool CanConfirm()
        {
            if (SelectedDependantEntityName == null)
                return false;

            return true;
        }
    }
}
