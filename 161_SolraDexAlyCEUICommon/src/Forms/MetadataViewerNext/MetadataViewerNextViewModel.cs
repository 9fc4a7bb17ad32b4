/*
 * A metadata viewer form's view model: picking a tree row selects a business object, component or
 * group, and the chosen entity feeds grids of its deserialization levels, properties and
 * relations. Selection properties form a chain: TreeRowFocused sets BizSelected, which sets
 * EntitySelected, which sets ComponentSelected, which sets GroupSelected. Each setter returns
 * early when the value is unchanged, so a cascade ends once values settle. The grid data
 * properties hold no state; they rebuild rows from the current selection on every read. Changing a
 * selection raises change notifications for the properties that depend on it. Initialize must run
 * before either click command, because both use the stored metadata service.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewerNext
{
	/// <summary>View model for the MetadataViewer form.</summary>
	internal class MetadataViewerNextViewModel : BaseViewModel
	{
		/// <summary>
		/// Keys of the row dictionaries built by the data getters below. The relation lookups read
		/// a row back through PrincipalNavigationNameCol, so the key written into each row and the
		/// key used in the lookup must stay the same constant.
		/// </summary>
		internal const string EntityDNameCol = "EntityDNameCol";
		internal const string EntityDLevelCol = "EntityDLevelCol";
		internal const string PropertyImageCol = "PropertyImageCol";
		internal const string PropertyNameCol = "PropertyNameCol";
		internal const string PropertyDescriptionCol = "PropertyDescriptionCol";
		internal const string PropertyShortDescriptionCol = "PropertyShortDescriptionCol";
		internal const string PropertyInfoLineCol = "PropertyInfoLineCol";
		internal const string PropertyIsDescriptionCol = "PropertyIsDescriptionCol";
		internal const string PropertyGETypeCol = "PropertyGETypeCol";
		internal const string PropertySysTypeNameCol = "PropertySysTypeNameCol";
		internal const string PropertyMaxLengthCol = "PropertyMaxLengthCol";
		internal const string PropertyMinValueCol = "PropertyMinValueCol";
		internal const string PropertyMaxValueCol = "PropertyMaxValueCol";
		internal const string PropertyScaleCol = "PropertyScaleCol";
		internal const string PropertyCompareZeroCol = "PropertyCompareZeroCol";
		internal const string PropertyStringCaseTypeCol = "PropertyStringCaseTypeCol";
		internal const string PropertyAllowedCharsCol = "PropertyAllowedCharsCol";
		internal const string PropertyRangeNameCol = "PropertyRangeNameCol";
		internal const string PropertyIsAutoFillCol = "PropertyIsAutoFillCol";
		internal const string PropertyAutoTrimModeCol = "PropertyAutoTrimModeCol";
		internal const string PropertyIsKeyCol = "PropertyIsKeyCol";
		internal const string PropertyMandatoryCol = "PropertyMandatoryCol";
		internal const string PropertyDefValueCol = "PropertyDefValueCol";
		internal const string PropertySetModifierCol = "PropertySetModifierCol";
		internal const string PropertyGetModifierCol = "PropertyGetModifierCol";
		internal const string PropertyOrderCol = "PropertyOrderCol";
		internal const string PropertyTableNameCol = "PropertyTableNameCol";
		internal const string PropertyFieldNameCol = "PropertyFieldNameCol";
		internal const string PropertyIsDbKeyCol = "PropertyIsDbKeyCol";
		internal const string PropertyAllowDbNNullCol = "PropertyAllowDbNNullCol";
		internal const string PropertyDbTypeNameCol = "PropertyDbTypeNameCol";
		internal const string PropertyFieldStoreTypeCol = "PropertyFieldStoreTypeCol";
		internal const string PrincipalNavigationImageCol = "ExternalPrincipalNavigationImageCol";
		internal const string PrincipalNavigationNameCol = "ExternalPrincipalNavigationPropertyCol";
		internal const string PrincipalPropertyCol = "ExternalPrincipalPropertyName";
		internal const string DepenentPropertyCol = "ExternalDepenentPropertyName";

		/// <summary>
		/// Set only by Initialize; both click commands dereference it, so calling them before
		/// Initialize throws a NullReferenceException.
		/// </summary>
		private IMetadataViewerService _metadataService;
		/// <summary>
		/// Built lazily by the TreeData getter and cached until replaced through the setter.
		/// </summary>
		private IData _treeData;
		/// <summary>
		/// Head of the selection chain; the four fields after it each hold the value last set
		/// through their own property.
		/// </summary>
		private IRow _treeRowFocused;
		private IComponentGroupDescriptor _groupSelected;
		private IComponentDescriptor _componentSelected;
		private BizTreeViewNextContent _bizSelected;
		private IEntityDescriptor _entitySelected;
		/// <summary>
		/// The enum-based lists below are built on first read and cached, since their enums never
		/// change at run time.
		/// </summary>
		private RangeValuesList _embeddedBizTypesList;
		private RangeValuesList _embeddedEntityTypesList;
		private RangeValuesList _hierarchyTypesList;
		/// <summary>
		/// Rows picked in the two relation grids; the matching relation descriptors are found from
		/// these rows by navigation property name.
		/// </summary>
		private IRow _externalRelationSelected;
		private IRow _internalRelationSelected;
		private RangeValuesList _modifiersList;

		/// <summary>CTOR</summary>
		/// <param name="uiService">UI Service</param>
		public MetadataViewerNextViewModel(IUIService uiService)
			: base(uiService)
		{
		}

		/// <summary>Initialize</summary>
		/// <param name="metadataService">Metadata Service</param>
		public void Initialize(IMetadataViewerService metadataService)
		{
			// Checked before anything else, so a null service leaves the view model untouched.
			if (metadataService == null)
			{
				throw new ArgumentNullException("metadataService");
			}

			_metadataService = metadataService;

			string entityName = metadataService.EntityName;

			// With no entity name the viewer opens with nothing selected and all grids empty.
			if (string.IsNullOrEmpty(entityName))
			{
				return;
			}

			IDescriptorProvider descriptorprovider = FrameworkServices.DescriptorProvider;
			// Setting EntitySelected cascades to ComponentSelected and GroupSelected, but
			// BizSelected and TreeRowFocused stay null, because the chain only runs downward from
			// the tree row.
			EntitySelected = descriptorprovider.FindDescriptorsFromEntityName(entityName);
		}

		/// <summary>TreeData</summary>
		public IData TreeData
		{
			get
			{
				// A null field means the tree is rebuilt on the next read, so assigning null
				// through the setter forces a fresh tree.
				if (_treeData == null)
				{
					_treeData = CreateTreeData();
				}

				return _treeData;
			}
			set
			{
				_treeData = value;
			}
		}

		private IData CreateTreeData()
		{
			IDescriptorProvider provider = FrameworkServices.DescriptorProvider;

			// One group node is made for each group name the descriptor provider reports. The Cast
			// is needed because a list of the concrete node type cannot be passed where a list of
			// ITreeViewContent is expected.
			return new DataTreeView(
				provider
					.GetGroupList()
					.Select(x => new GroupTreeViewNextContent(provider.GetComponentGroupDescriptor(x)))
					.Cast<ITreeViewContent>()
					.ToList()
			)
			{
				GridDataLoad = SolraDex.AlyCE.UI.Common.Components.Controls.BRIRENEXGrid.DataLoad.Dynamic
			};
		}

		/// <summary>TreeRowFocused</summary>
		public IRow TreeRowFocused
		{
			get
			{
				return _treeRowFocused;
			}
			set
			{
				// Skipping unchanged rows avoids re-running HandleSetPanel and its whole cascade
				// when the grid reports the same focus again.
				if (Equals(_treeRowFocused, value))
				{
					return;
				}

				// The field is assigned and notified inside the MessageContext scope, and
				// HandleSetPanel runs in that same scope, so the cascade it starts happens inside
				// it as well.
				using (MessageContext())
				{
					_treeRowFocused = value;
					NotifyPropertyChanged("TreeRowFocused");

					HandleSetPanel();
				}
			}
		}

		/// <summary>
		/// Sets exactly one kind of selection from the focused node's content and lets the setter
		/// chain fill in the rest. Example: for a component node, BizSelected = null clears
		/// EntitySelected, which clears ComponentSelected and GroupSelected. ComponentSelected is
		/// then set to the node's descriptor, and that sets GroupSelected from the component's
		/// GroupName. A null row returns at once and leaves the earlier selection in place.
		/// </summary>
		private void HandleSetPanel()
		{
			if (TreeRowFocused == null)
			{
				return;
			}

			object content = TreeRowFocused.GetContent();

			var bizTreeViewData = content as BizTreeViewNextContent;
			if (bizTreeViewData != null)
			{
				// No other reset is needed here: BizSelected sets EntitySelected, which in turn
				// sets ComponentSelected and GroupSelected.
				BizSelected = bizTreeViewData;
				return;
			}

			// ho selezionato un item che non è un Biz, quindi resetto
			BizSelected = null;

			var componentTreeViewData = content as ComponentTreeViewNextContent;
			if (componentTreeViewData != null)
			{
				ComponentSelected = componentTreeViewData.Descriptor;
				return;
			}

			// ho selezionato un item che non è un Component, quindi resetto
			ComponentSelected = null;

			var groupTreeViewData = content as GroupTreeViewNextContent;
			// Any other content type, or a group node without a descriptor, leaves GroupSelected
			// null.
			GroupSelected = groupTreeViewData != null ? groupTreeViewData.Descriptor : null;
		}

		/// <summary>GroupSelected</summary>
		public IComponentGroupDescriptor GroupSelected
		{
			get
			{
				return _groupSelected;
			}
			set
			{
				if (Equals(_groupSelected, value))
				{
					return;
				}

				// The field is assigned before notifying, so handlers that read GroupSelected
				// during the notification already see the new value.
				_groupSelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("GroupSelected");
				}
			}
		}

		/// <summary>ComponentSelected</summary>
		public IComponentDescriptor ComponentSelected
		{
			get
			{
				return _componentSelected;
			}
			set
			{
				if (Equals(_componentSelected, value))
				{
					return;
				}

				_componentSelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("ComponentSelected");
					// Keeps the group consistent with the component: a null component clears the
					// group, and otherwise the group is looked up by the component's GroupName.
					GroupSelected = GetGroupDescriptor(_componentSelected);
				}
			}
		}

		private IComponentGroupDescriptor GetGroupDescriptor(IComponentDescriptor component)
		{
			if (component == null)
			{
				return null;
			}

			// No null check is made on the result, so an unknown group name passes on whatever the
			// provider returns.
			return FrameworkServices.DescriptorProvider.GetComponentGroupDescriptor(component.GroupName);
		}

		/// <summary>BizSelected</summary>
		public BizTreeViewNextContent BizSelected
		{
			get
			{
				return _bizSelected;
			}
			set
			{
				if (Equals(_bizSelected, value))
				{
					return;
				}

				_bizSelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("BizSelected");
					// A non-null business node must have a Descriptor, because EntityRoot is read
					// from it without a check.
					EntitySelected = _bizSelected != null ? _bizSelected.Descriptor.EntityRoot : null;
				}
			}
		}

		/// <summary>EntitySelected</summary>
		public IEntityDescriptor EntitySelected
		{
			get
			{
				return _entitySelected;
			}
			set
			{
				if (Equals(_entitySelected, value))
				{
					return;
				}

				// Assigned first because the data getters read _entitySelected when the
				// notifications below make the view re-read them.
				_entitySelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("EntitySelected");
					// These five properties are computed from the entity on every read, so
					// notifying them is what refreshes their grids; the lambdas name each property
					// in code rather than as a string.
					NotifyPropertyChanged(ToProperty(o => o.EntitaRiferimentoAttributiEstesi));
					NotifyPropertyChanged(ToProperty(o => o.GridDLevelData));
					NotifyPropertyChanged(ToProperty(o => o.PropertyData));
					NotifyPropertyChanged(ToProperty(o => o.ExternalRelations));
					NotifyPropertyChanged(ToProperty(o => o.InternalRelations));
					// Runs last, so the entity grids are already notified before the component and
					// group change. An entity without a BizDescriptor clears both.
					ComponentSelected = GetComponentDescriptor(_entitySelected);
				}
			}
		}

		/// <summary>EntitaRiferimentoAttributiEstesi</summary>
		public string EntitaRiferimentoAttributiEstesi
		{
			get
			{
				// Returns null without touching the database when there is no entity or its
				// ExtendedAttributesType has no value.
				if (EntitySelected == null || !EntitySelected.ExtendedAttributesType.HasValue)
				{
					return null;
				}

				// Opens a wrapped connection from the current server session on every read of this
				// property. The using blocks release the connection, command and reader on every
				// return path.
				using (IWrappedConnectionProvider provider = ServerSession.Current.ConnectionProvider.Wrap())
				{
// ReSharper disable StringLiteralTypo
					const string get_valore_decodificato = "CO5A_DESCR";
					using (DbCommand cmd = provider.Connection.CreateCommand())
					{
					// Only the column name is formatted into the SQL text; the type id goes in
					// through the @IdTipo parameter.
					cmd.CommandText = string.Format("SELECT {0} FROM CO5A_TIPIATTRIBUTI WHERE CO5A_IDTIPO = @IdTipo", get_valore_decodificato);
					var prm = cmd.CreateParameter();
					prm.ParameterName = "@IdTipo";
					prm.Value = EntitySelected.ExtendedAttributesType.Value;
					cmd.Parameters.Add(prm);

					using (IDataReader reader = cmd.ExecuteReader())
					{
					// Only the first row returned is used: the loop returns on its first pass,
					// giving null for a DBNull value and the string otherwise. An empty result
					// falls through to the null at the end.
					while (reader.Read())
					{
						if (reader.IsDBNull(reader.GetOrdinal(get_valore_decodificato)))
						{
							return null;
						}
						return reader.GetString(reader.GetOrdinal(get_valore_decodificato));
					}
					}

					return null;
					}
				}
			}
		}

		private IComponentDescriptor GetComponentDescriptor(IEntityDescriptor entity)
		{
			// Returns null for no entity or an entity without a BizDescriptor; otherwise the
			// component is read by the BizDescriptor's ComponentName.
			if ((entity == null) || (entity.BizDescriptor == null))
			{
				return null;
			}

			return FrameworkServices.DescriptorProvider.ReadComponentDescriptor(entity.BizDescriptor.ComponentName);
		}

		/// <summary>GridDLevelData</summary>
		public IData GridDLevelData
		{
			get
			{
				return GetDLevelData();
			}
		}

		/// <summary>
		/// Makes one row per available deserialization level, with its name and level. A null or
		/// empty level list gives an empty DataGeneric rather than null, so the grid always has a
		/// data source.
		/// </summary>
		private IData GetDLevelData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();

			if (_entitySelected == null || _entitySelected.AvailableDeserializationLevels == null || !_entitySelected.AvailableDeserializationLevels.Any())
			{
				return new DataGeneric(data);
			}

			foreach (IAvailableDeserializationLevel desLevel in _entitySelected.AvailableDeserializationLevels)
			{
				var row = new Dictionary<string, object>();
				row.Add(EntityDNameCol, desLevel.DeserializationName);
				row.Add(EntityDLevelCol, desLevel.DeserializationLevel);

				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>PropertyData</summary>
		public IData PropertyData
		{
			get
			{
				return GetPropertyData();
			}
		}

		/// <summary>
		/// Makes one row per entity property, in the order the entity lists them. The image column
		/// is always 0. PropertyDomainInfo is read with no null check, so every property must have
		/// one.
		/// </summary>
		private IData GetPropertyData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();

			if (_entitySelected == null || _entitySelected.Properties == null || !_entitySelected.Properties.Any())
			{
				return new DataGeneric(data);
			}

			foreach (IPropertyDescriptor property in _entitySelected.Properties)
			{
				var row = new Dictionary<string, object>();
				row.Add(PropertyImageCol, 0);
				row.Add(PropertyNameCol, property.PropertyName);
				// A property with no Descriptions object gets null in all three description
				// columns instead of throwing.
				row.Add(PropertyDescriptionCol, property.Descriptions == null ? null : property.Descriptions.Description);
				row.Add(PropertyShortDescriptionCol, property.Descriptions == null ? null : property.Descriptions.ShortDescription);
				row.Add(PropertyInfoLineCol, property.Descriptions == null ? null : property.Descriptions.InfoLine);
				row.Add(PropertyIsDescriptionCol, property.IsDescription);
				row.Add(PropertyIsKeyCol, property.IsKey);
				row.Add(PropertyMandatoryCol, property.Mandatory);
				row.Add(PropertyGETypeCol, property.PropertyDomainInfo.GEType);
				row.Add(PropertySysTypeNameCol, property.PropertyDomainInfo.SystemTypeName);
				row.Add(PropertyMaxLengthCol, property.PropertyDomainInfo.MaxLength);
				row.Add(PropertyMinValueCol, property.PropertyDomainInfo.MinValue);
				row.Add(PropertyMaxValueCol, property.PropertyDomainInfo.MaxValue);
				row.Add(PropertyScaleCol, property.PropertyDomainInfo.Scale);
				row.Add(PropertyCompareZeroCol, property.PropertyDomainInfo.CompareToZero);
				row.Add(PropertyStringCaseTypeCol, property.PropertyDomainInfo.StringCaseType);
				row.Add(PropertyAllowedCharsCol, property.PropertyDomainInfo.AllowedChars);
				row.Add(PropertyRangeNameCol, property.PropertyDomainInfo.RangeName);
				row.Add(PropertyIsAutoFillCol, property.PropertyDomainInfo.IsAutoFill);
				row.Add(PropertyAutoTrimModeCol, property.PropertyDomainInfo.AutoTrimMode);
				row.Add(PropertyDefValueCol, property.DefaultValue);
				row.Add(PropertySetModifierCol, property.SetModifier);
				row.Add(PropertyGetModifierCol, property.GetModifier);
				row.Add(PropertyOrderCol, property.Order);
				// For a property not mapped to the database, the five mapping columns fall back to
				// null, false, false, null and FieldStoreType.Null, and PropertyDBMapDescriptor is
				// never read.
				row.Add(PropertyTableNameCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.TableName : (string)null);
				row.Add(PropertyFieldNameCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.FieldName : (string)null);
				row.Add(PropertyIsDbKeyCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.IsDbKey : false);
				row.Add(PropertyAllowDbNNullCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.AllowDBNull : false);
				row.Add(PropertyDbTypeNameCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.DbTypeName : (string)null);
				row.Add(PropertyFieldStoreTypeCol, property.IsDBMapped ? property.PropertyDBMapDescriptor.FieldStoreType : FieldStoreType.Null);

				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>EmbeddedBizTypesList</summary>
		public RangeValuesList EmbeddedBizTypesList
		{
			get
			{
				if (_embeddedBizTypesList == null)
				{
					// Each list holds one item per enum member; see EnumToRangeValuesList for how
					// items are built.
					_embeddedBizTypesList = EnumToRangeValuesList<EmbeddedBizTypeEnum>();
				}

				return _embeddedBizTypesList;
			}
		}

		/// <summary>EmbeddedEntityTypesList</summary>
		public RangeValuesList EmbeddedEntityTypesList
		{
			get
			{
				if (_embeddedEntityTypesList == null)
				{
					_embeddedEntityTypesList = EnumToRangeValuesList<EmbeddedEntityTypeEnum>();
				}

				return _embeddedEntityTypesList;
			}
		}

		/// <summary>HierarchyTypesList</summary>
		public RangeValuesList HierarchyTypesList
		{
			get
			{
				if (_hierarchyTypesList == null)
				{
					_hierarchyTypesList = EnumToRangeValuesList<HierarchyType>();
				}

				return _hierarchyTypesList;
			}
		}

		/// <summary>ExternalRelations</summary>
		public IData ExternalRelations
		{
			get
			{
				return GetExternalRelationsPropertyData();
			}
		}

		/// <summary>
		/// Makes one row per external relation. A row holds only an image of 0 and the principal
		/// navigation property name; ExternalRelationEntitySelected later uses that name to find
		/// the descriptor again.
		/// </summary>
		private IData GetExternalRelationsPropertyData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();
			IEntityDescriptor entity = EntitySelected;
			if (entity == null || entity.ExternalRelations == null || !entity.ExternalRelations.Any())
			{
				return new DataGeneric(data);
			}

			foreach (IRelationDescriptor externalRelation in entity.ExternalRelations)
			{
				var row = new Dictionary<string, object>();
				row.Add(PrincipalNavigationImageCol, 0);
				row.Add(PrincipalNavigationNameCol, externalRelation.PrincipalNavigationPropertyName);
				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>InternalRelations</summary>
		public IData InternalRelations
		{
			get
			{
				return GetInternalRelationsPropertyData();
			}
		}

		/// <summary>
		/// Same shape as the external relations grid, built from the entity's InternalRelations and
		/// using the same column keys.
		/// </summary>
		private IData GetInternalRelationsPropertyData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();
			IEntityDescriptor entity = EntitySelected;
			if (entity == null || entity.InternalRelations == null || !entity.InternalRelations.Any())
			{
				return new DataGeneric(data);
			}

			foreach (IRelationDescriptor intetnalRelation in entity.InternalRelations)
			{
				var row = new Dictionary<string, object>();
				row.Add(PrincipalNavigationImageCol, 0);
				row.Add(PrincipalNavigationNameCol, intetnalRelation.PrincipalNavigationPropertyName);
				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>ExternalRelationSelected</summary>
		public IRow ExternalRelationSelected
		{
			get
			{
				return _externalRelationSelected;
			}
			set
			{
				if (Equals(_externalRelationSelected, value))
				{
					return;
				}

				// Both dependent properties are computed from this row, so they are notified right
				// after the field changes.
				_externalRelationSelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("ExternalRelationSelected");
					NotifyPropertyChanged(ToProperty(o => o.ExternalRelationEntitySelected));
					NotifyPropertyChanged(ToProperty(o => o.ExternalRelationEntityPropertyData));
				}
			}
		}

		/// <summary>InternalRelationSelected</summary>
		public IRow InternalRelationSelected
		{
			get
			{
				return _internalRelationSelected;
			}
			set
			{
				if (Equals(_internalRelationSelected, value))
				{
					return;
				}

				// Mirrors ExternalRelationSelected for the internal relations grid.
				_internalRelationSelected = value;

				using (MessageContext())
				{
					NotifyPropertyChanged("InternalRelationSelected");
					NotifyPropertyChanged(ToProperty(o => o.InternalRelationEntitySelected));
					NotifyPropertyChanged(ToProperty(o => o.InternalRelationEntityPropertyData));
				}
			}
		}

		/// <summary>ClickExternalRelation Command</summary>
		/// <param name="obj">Nullable object to pass as the command's parameter.</param>
		public void ClickExternalRelation(object obj)
		{
			// The obj parameter is not used. The relation comes from the selected grid row, and
			// the service receives the dependent entity's name.
			IRelationDescriptor extRel = ExternalRelationEntitySelected;
			if (extRel == null)
			{
				throw new InvalidOperationException("Expected NOT NULL ExternalRelationSelected");
			}

			_metadataService.StartExternalRelation(extRel.DependentEntityDescriptor.EntityName);
		}

		/// <summary>ClickInternalRelation Command</summary>
		/// <param name="obj">Nullable object to pass as the command's parameter.</param>
		public void ClickInternalRelation(object obj)
		{
			// The relation is resolved from the internal relations grid, and it is passed to the
			// same StartExternalRelation call as the external command.
			IRelationDescriptor extRel = InternalRelationEntitySelected;
			if (extRel == null)
			{
				throw new InvalidOperationException("Expected NOT NULL InternalRelationSelected");
			}

			_metadataService.StartExternalRelation(extRel.DependentEntityDescriptor.EntityName);
		}

		/// <summary>ExternalRelationEntitySelected</summary>
		public IRelationDescriptor ExternalRelationEntitySelected
		{
			get
			{
				if (EntitySelected == null || EntitySelected.ExternalRelations == null || !EntitySelected.ExternalRelations.Any() || ExternalRelationSelected == null)
				{
					return null;
				}

				// The row content must be the dictionary built by
				// GetExternalRelationsPropertyData. Any other content type makes the cast throw.
				IDictionary<string, object> content = (IDictionary<string, object>)ExternalRelationSelected.GetContent();

				// Single throws unless exactly one relation has the row's navigation property
				// name, so names must be unique within the entity's external relations.
				return EntitySelected.ExternalRelations
					.Where(r => Equals(r.PrincipalNavigationPropertyName, content[PrincipalNavigationNameCol]))
					.Single();
			}
		}

		/// <summary>InternalRelationEntitySelected</summary>
		public IRelationDescriptor InternalRelationEntitySelected
		{
			get
			{
				if (EntitySelected == null || EntitySelected.InternalRelations == null || !EntitySelected.InternalRelations.Any() || InternalRelationSelected == null)
				{
					return null;
				}

				IDictionary<string, object> content = (IDictionary<string, object>)InternalRelationSelected.GetContent();

				// Same match as for external relations: the name must appear exactly once among
				// the internal relations, or Single throws.
				return EntitySelected.InternalRelations
					.Where(r => Equals(r.PrincipalNavigationPropertyName, content[PrincipalNavigationNameCol]))
					.Single();
			}
		}

		/// <summary>ModifiersList</summary>
		public RangeValuesList ModifiersList
		{
			get
			{
				if (_modifiersList == null)
				{
					_modifiersList = EnumToRangeValuesList<Modifier>();
				}

				return _modifiersList;
			}
		}

		/// <summary>ExternalRelationEntityPropertyData</summary>
		public IData ExternalRelationEntityPropertyData
		{
			get
			{
				return GetExternalRelationsPropsPropertyData();
			}
		}

		/// <summary>
		/// Pairs principal and dependent association properties by position. Example: principal [A,
		/// B] and dependent [X, Y] give the rows A–X and B–Y. The dependent list must have at least
		/// as many entries as the principal list, or the indexer throws.
		/// </summary>
		private IData GetExternalRelationsPropsPropertyData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();
			IRelationDescriptor extRel = ExternalRelationEntitySelected;
			if (extRel == null || extRel.PrincipalAssociationProperties == null || !extRel.PrincipalAssociationProperties.Any())
			{
				return new DataGeneric(data);
			}

			for (int i = 0; i < extRel.PrincipalAssociationProperties.Count; i++)
			{
				IPropertyDescriptor principalProp = extRel.PrincipalAssociationProperties[i];
				IPropertyDescriptor dependentProp = extRel.DependentAssociationProperties[i];
				var row = new Dictionary<string, object>();
				row.Add(PrincipalPropertyCol, principalProp.PropertyName);
				row.Add(DepenentPropertyCol, dependentProp.PropertyName);
				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>InternalRelationEntityPropertyData</summary>
		public IData InternalRelationEntityPropertyData
		{
			get
			{
				return GetInternalRelationsPropsPropertyData();
			}
		}

		/// <summary>
		/// Same positional pairing as for external relations, applied to the selected internal
		/// relation.
		/// </summary>
		private IData GetInternalRelationsPropsPropertyData()
		{
			IList<Dictionary<string, object>> data = new List<Dictionary<string, object>>();
			IRelationDescriptor extRel = InternalRelationEntitySelected;
			if (extRel == null || extRel.PrincipalAssociationProperties == null || !extRel.PrincipalAssociationProperties.Any())
			{
				return new DataGeneric(data);
			}

			for (int i = 0; i < extRel.PrincipalAssociationProperties.Count; i++)
			{
				IPropertyDescriptor principalProp = extRel.PrincipalAssociationProperties[i];
				IPropertyDescriptor dependentProp = extRel.DependentAssociationProperties[i];
				var row = new Dictionary<string, object>();
				row.Add(PrincipalPropertyCol, principalProp.PropertyName);
				row.Add(DepenentPropertyCol, dependentProp.PropertyName);
				data.Add(row);
			}

			return new DataGeneric(data);
		}

		/// <summary>
		/// Turns each member of enum T into a RangeValueItem, with Value set to its integer value
		/// as a string and Description set to its name. Example: a member named Public with value 2
		/// gives Value "2" and Description "Public". Convert.ToInt32 throws OverflowException for
		/// values outside the int range. The IsEnum check is needed because the generic constraint
		/// alone also admits other structs.
		/// </summary>
		private static RangeValuesList EnumToRangeValuesList<T>()
			where T : struct, IConvertible
		{
			// Check is T is a enum type
			if (!typeof(T).IsEnum)
			{
				throw new ArgumentException("T must be an enumerated type");
			}

			return new RangeValuesList(
				((T[])Enum.GetValues(typeof(T)))
				.Select(x => new RangeValueItem()
				{
					Value = Convert.ToString(Convert.ToInt32(x)),
					Description = x.ToString()
				})
			);
		}

		/// <summary>
		/// Turns a lambda such as o =&gt; o.PropertyData into its PropertyInfo for
		/// NotifyPropertyChanged. Because the property is named in code, renaming it breaks the
		/// build instead of leaving a stale string.
		/// </summary>
		private static PropertyInfo ToProperty(Expression<Func<MetadataViewerNextViewModel, object>> expr)
		{
			return ReflectionHelper.PropertyInfo<MetadataViewerNextViewModel>(expr);
		}
	}
}
