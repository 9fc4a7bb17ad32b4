/*
 * Annotates WPF form elements with binding paths built from entity metadata, starting from one
 * root entity descriptor set at construction. For a control and a property descriptor, the main
 * DecorateWpfElement overload finds a dot-separated entity property path. The path comes directly
 * from the root, through a dependent key via BuildPropertyFromDependentProperty, or from a
 * depth-first walk of relations in GetEppFromRelations. The path is stored on the control, and
 * '#'-prefixed value, entity-value or selected-item bindings are derived from it, with any '|'
 * segment cut out. A separate overload fills in form-level root, view model and component names.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	public class DecorateHelper
	{
		/// <summary>
		/// Starting point of every path search; it is set once in the constructor and is not null.
		/// </summary>
		private IEntityDescriptor _rootEntityDescriptor;

        public DecorateHelper(IEntityDescriptor rootEntityDescriptor)
		{
			if (rootEntityDescriptor == null)
				throw new ArgumentNullException("entityDescriptor");

			_rootEntityDescriptor = rootEntityDescriptor;
		}

		public IEntityDescriptor RootEntityDescriptor
		{
			get { return _rootEntityDescriptor; }
		}

		/// <summary>
		/// Non-lookup shorthand, so an empty dependent-key result on the root falls back to the
		/// plain property name.
		/// </summary>
		public bool DecorateWpfElement(UIElement uiElement, IPropertyDescriptor propertyDescriptor)
		{
			return DecorateWpfElement(uiElement, propertyDescriptor, false);
		}

		/// <summary>
		/// The component name is set only when the root has a non-empty first business name, and it
		/// is resolved through the shared descriptor provider.
		/// </summary>
		public void DecorateWpfElement(TMSBaseForm baseForm)
		{
			if(baseForm==null)
				throw new ArgumentNullException("baseForm");
	
			baseForm.TMSEntityRootName = _rootEntityDescriptor.EntityName;
			baseForm.TMSViewModelType = "BaseEntityViewModel";

			IBizNameList bizNameList = _rootEntityDescriptor.BizNames;
			if (bizNameList != null)
			{
				var bizName = bizNameList.FirstOrDefault();
				if (!string.IsNullOrEmpty(bizName))
				{
					string componentName = ((IDescriptorProvider)DescriptorProvider.Instance).GetComponentFromBizName(bizName);
					baseForm.TMSComponentName = componentName;
				}
			}
		}

        /// <summary>
        /// Returns false and leaves the control untouched when no path is found; otherwise it sets
        /// the path and the bindings that fit the control's type. For lookups, an empty
        /// dependent-key path on the root stays empty, so the call returns false.
        /// </summary>
        public bool DecorateWpfElement(UIElement uiElement, IPropertyDescriptor propertyDescriptor,bool isLookup)
        {
			if (uiElement == null)
				throw new ArgumentException("uiElement");

            if (propertyDescriptor == null)
                throw new ArgumentNullException("propertyDescriptor");

			IEntity wpfEntity = uiElement as IEntity;

            string entityPropertyPath=string.Empty;
            // Entity names are compared case-sensitively here; a match means the property is on
            // the root, so no relation walk is needed.
            bool isDrirectPropertyOfRootEntity = propertyDescriptor.EntityName.Equals(_rootEntityDescriptor.EntityName);
            if (isDrirectPropertyOfRootEntity)
            {
                if (propertyDescriptor.IsKey)
                {
                    entityPropertyPath = propertyDescriptor.PropertyName;
                }
                else
		                    {
                    // Non-key root properties are tried as a foreign key first, giving a path such
                    // as "Customer.CustCode".
                    entityPropertyPath = BuildPropertyFromDependentProperty(_rootEntityDescriptor, propertyDescriptor);
                }

                if (string.IsNullOrEmpty(entityPropertyPath) && ! isLookup)
                    entityPropertyPath = propertyDescriptor.PropertyName;
            }
            else
            {
                // The root is seeded as visited, so the walk never loops back to it.
                entityPropertyPath = GetEppFromRelations(_rootEntityDescriptor, propertyDescriptor, string.Empty, new List<string>() { _rootEntityDescriptor.EntityName },isLookup);
            }

            if (string.IsNullOrEmpty(entityPropertyPath))
                return false;

            wpfEntity.TMSEntityPropertyPath = entityPropertyPath;


            TMSLookup tmsLookup = uiElement as TMSLookup;
            if (tmsLookup != null)
            {
                // A direct lookup binds its value to the full path, e.g. "#Customer.Code".
                if (isDrirectPropertyOfRootEntity)
                {
                    tmsLookup.TMSValueBinding = string.Format("#{0}", entityPropertyPath);
                }
                else
	                {
                    string eppForEntityValue=null;
                    // Drops the property segment so the lookup points at the related entity:
                    // "Orders.Amount" becomes "Orders". With a '|' marker, the span from '|' up to
                    // the first '.' is removed instead, so "OrdersSelezionato|Order.Amount"
                    // becomes "OrdersSelezionato.Amount".
                    if (entityPropertyPath.Contains('|'))
	                    {
                        int index=entityPropertyPath.IndexOf('|');
                        int separatorIndx= entityPropertyPath.IndexOf('.');
                        eppForEntityValue= entityPropertyPath.Remove(index, separatorIndx-index);
	                    }
                    else
	                    {
                        eppForEntityValue= entityPropertyPath.Remove(entityPropertyPath.LastIndexOf('.'));
	                    }

                    tmsLookup.TMSEntityValue = string.Format("#{0}", eppForEntityValue);
                }
            }
            else
	            {
                // Non-lookup controls get the '#' value binding, and a combobox also uses it as
                // its selected item.
                string valueBinding = GetValueBindingFromEpp(entityPropertyPath);

                IEntityValue wpfEntityValue = wpfEntity as IEntityValue;
                if (wpfEntityValue != null)
                {
                    wpfEntityValue.TMSValueBinding = valueBinding;
                }

                TMSComboBox tmsCombobox = wpfEntity as TMSComboBox;
                if (tmsCombobox != null)
                {
                    tmsCombobox.TMSSelectedItem = valueBinding;
                }
            }

            return true;
        }

        /// <summary>
        /// Removes the span from the first '|' up to the first '.', then prefixes '#':
        /// "OrdersSelezionato|Order.Amount" gives "#OrdersSelezionato.Amount", and a path without
        /// '|' is only prefixed.
        /// </summary>
        private string GetValueBindingFromEpp(string epp)
        {
            if (string.IsNullOrEmpty(epp))
                throw new ArgumentNullException("epp");

            string eppForValueBinding = epp;
            if (epp.Contains('|'))
            {
                int index = epp.IndexOf('|');
                int separatorIndx = epp.IndexOf('.');
                eppForValueBinding = epp.Remove(index, separatorIndx - index);
            }

            return string.Format("#{0}", eppForValueBinding);
        }

        /// <summary>
        /// Maps a property to the dependent-side property paired with it in one relation and
        /// returns "NavigationName.DependentProperty". It returns empty when no relation lists the
        /// property among its principal association properties, and matching ignores case on both
        /// the property name and the entity name.
        /// </summary>
        public string BuildPropertyFromDependentProperty(IEntityDescriptor entityDescriptor, IPropertyDescriptor propertyDescriptor)
        {
            if (entityDescriptor == null)
                throw new ArgumentNullException("entityDescriptor");

            if (propertyDescriptor == null)
                throw new ArgumentNullException("propertyDescriptor");


            IEnumerable<IRelationDescriptor> relations = entityDescriptor.ExternalRelations.Concat(entityDescriptor.InternalRelations);
            relations = relations.Where(r =>r.PrincipalAssociationProperties.Where(p=> p.PropertyName.Equals(propertyDescriptor.PropertyName, StringComparison.InvariantCultureIgnoreCase)
		                                                                                   && p.EntityName.Equals(propertyDescriptor.EntityName,StringComparison.InvariantCultureIgnoreCase)).Any());
            if (relations == null || relations.Count()==0)
                return string.Empty;

            IRelationDescriptor relationDescriptor = null;
            if (relations.Count() == 1)
                relationDescriptor = relations.First();
            else
            {
                // With several candidates, the relation with the fewest dependent association
                // properties wins, and ties keep the earliest, with external relations before
                // internal.
                foreach (var r in relations)
                {
                    if (relationDescriptor == null)
                        relationDescriptor = r;
                    else if (relationDescriptor.DependentAssociationProperties.Count() > r.DependentAssociationProperties.Count())
                        relationDescriptor = r;
                }
            }

            // Principal and dependent lists are paired by position: principals [Code, Year],
            // dependents [CustCode, CustYear] and navigation Customer give "Customer.CustYear" for
            // Year.
            var properties = relationDescriptor.PrincipalAssociationProperties.ToArray();
            var keyIndex = Array.FindIndex(properties, p => p.PropertyName.Equals(propertyDescriptor.PropertyName, StringComparison.InvariantCultureIgnoreCase)
                                                           && p.EntityName.Equals(propertyDescriptor.EntityName, StringComparison.InvariantCultureIgnoreCase));
            
            var deProperties = relationDescriptor.DependentAssociationProperties.ToArray();
            var depProperty = deProperties[keyIndex];
            if (depProperty == null)
                return string.Empty;

            return string.Format("{0}.{1}", relationDescriptor.PrincipalNavigationPropertyName, depProperty.PropertyName);
        }

        /// <summary>
        /// Searches depth-first from parentDescriptor for a relation whose dependent entity is the
        /// property's entity, checking internal relations before external ones, and parentEpp gains
        /// "Nav." per level. The visited list is shared by every recursive call, so each entity is
        /// examined at most once in the whole search. Returns null when nothing matches.
        /// </summary>
        public string GetEppFromRelations(IEntityDescriptor parentDescriptor, IPropertyDescriptor propertyDescriptor, string parentEpp, IList<string> visitedEntity,bool isLookup)
        {
            string epp = null;

            if (visitedEntity == null)
                visitedEntity = new List<string>();

            var relations = parentDescriptor.InternalRelations.Concat(parentDescriptor.ExternalRelations);
            foreach (var relation in relations)
            {
                // Stops once a nested call has produced any result, including the empty string
                // from a failed lookup.
                if (epp != null)
                    break;

                var dependentEntity = relation.DependentEntityDescriptor;
                var propertyEntityName = dependentEntity.EntityName;

                if (visitedEntity.Contains(propertyEntityName))
                    continue;

                visitedEntity.Add(propertyEntityName);

                if (propertyDescriptor.EntityName.Equals(propertyEntityName))
                {
                    // When the root owns this relation by name and it is one-to-many (principal
                    // "0" or "1", dependent "*"), the segment becomes navigation, the fixed
                    // suffix, '|', then entity name. For example, navigation Orders and entity
                    // Order at the top give "OrdersSelezionato|Order".
                    bool relationExists = _rootEntityDescriptor.InternalRelations.Where(r => r.RelationName.Equals(relation.RelationName)).Any();
                    string principalMultipliciy = relation.PrincipalMultiplicity;
                    string dependentMultiplicity = relation.DependentMultiplicity;
                    if (relationExists && (principalMultipliciy.Equals("0") || principalMultipliciy.Equals("1")) && dependentMultiplicity.Equals("*"))
                    {
                        parentEpp = string.Format("{0}{1}|{2}{3}", relation.PrincipalNavigationPropertyName, "Selezionato", parentEpp, propertyEntityName);
                    }
                    else
                        parentEpp = string.Format("{0}{1}" ,parentEpp, relation.PrincipalNavigationPropertyName);

                    // Lookups end at the entity's dependent-key path, which yields empty on
                    // failure; other controls end at the property name, e.g.
                    // "Customer.Orders.Amount".
                    if (isLookup)
                    {
                        var firstKey = BuildPropertyFromDependentProperty(dependentEntity, propertyDescriptor);
                        if (string.IsNullOrEmpty(firstKey))
                            epp=string.Empty;
                        else
                            epp = string.Format("{0}.{1}", parentEpp, firstKey);
                    }
                    else
                    {
                        epp = string.Format("{0}.{1}", parentEpp, propertyDescriptor.PropertyName);
                    }

                    return epp;
                }
                else
                {
                    // The entity is not the target, so the search descends with this navigation
                    // name and a dot appended to the path.
                    epp = GetEppFromRelations(relation.DependentEntityDescriptor, propertyDescriptor, string.Format("{0}{1}.", parentEpp, relation.PrincipalNavigationPropertyName), visitedEntity,isLookup);
                }
            }

            return epp;
        }
	}
}
