/*
 * Builds an Entity Framework EDMX document (storage model, conceptual model and the mapping
 * between them) from the entities returned by an entity service, and then saves it and generates
 * code from it. GenerateEdmx fetches the entities and passes them to GenerateEdmxCore. That method
 * works in a fixed order: it adds store types, model types and member mappings for every entity in
 * each inheritance chain, then rewires inheritance, then adds associations for navigation
 * properties, and finally adds association mappings for foreign-key properties. Each step reads
 * types, sets and associations that earlier steps put into the shared EDMXFile, so the order
 * cannot be changed freely. The remaining public methods save the document, generate the object
 * context and its factory, and produce precompiled views.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code;
using SolraDex.AlyCE.ProjectGenerator.Config.Common;
using SolraDex.AlyCE.ProjectGenerator.Edmx;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Templates;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.Shared;
using Entity = SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx.Entity;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
	/// <summary>
	/// Output and file deletion come from TemplateGeneratorBase, which is built from
	/// GenerationContext.Current, so a current context must exist before this generator is
	/// constructed.
	/// </summary>
	[SuppressMessage("Microsoft.Design", "CA1001:TypesThatOwnDisposableFieldsShouldBeDisposable", Justification = CommonSuppressMessage.ModuleInitializeDispose)]
	internal class EdmxGenerator : TemplateGeneratorBase
	{
		/// <summary>
		/// Schema name given to every store entity set created here, both for entity tables and for
		/// principal tables created while adding navigation properties.
		/// </summary>
		private readonly string _schemaName;
		/// <summary>
		/// Supplies the entities for GenerateEdmx and reports through the same OutputManager as
		/// this generator.
		/// </summary>
		private readonly EdmxEntityService _entityService;
		/// <summary>
		/// Handed only to the entity service when it is constructed.
		/// </summary>
		private readonly IMarker<IEntityDescriptor> _marker = new EntityMarker();

		public EdmxGenerator(string schemaName)
			: base(GenerationContext.Current.OutputManager, GenerationContext.Current.FileDeletionStrategy)
		{
			_schemaName = schemaName;
			// OutputManager is already set by the base constructor at this point, so the service
			// shares the generator's output channel.
			_entityService = new EdmxEntityService(_marker) { OutputManager = OutputManager };
		}

		public void GenerateEdmx(EDMXFile edmx)
		{
			Check.NotNull(edmx, null);

			// The sequence is materialized once, so that every pass in GenerateEdmxCore and its
			// helpers works on the same Entity objects, including the key properties that
			// ManageInheritedEntities adds to them.
			var entities = _entityService.GetEntities().ToArray();

			GenerateEdmxCore(edmx, entities);
		}

		/// <summary>
		/// Creates a document with no entities; only the model identity and the designer and
		/// connection options are copied from info.
		/// </summary>
		public static EDMXFile GenerateEmptyEdmx(EdmxInfo info)
		{
			var edmx = new EDMXFile(info.ModelName, info.DbProvider, info.ProviderManifest, info.Version);
			edmx.ConceptualModel.LazyLoadingEnabled = info.Options.LazyLoadingEnabled;
			edmx.Designer.Option.EnablePluralization = info.Options.EnablePluralization;
			edmx.Designer.Option.ValidateOnBuild = info.Options.ValidateOnBuild;
			edmx.Designer.Connection.MetadataArtifactProcessing = info.Options.MetadataArtifactProcessing;
			edmx.Designer.Option.CodeGenerationStrategy = info.Options.CodeGenerationStrategy;
			return edmx;
		}

		private void GenerateEdmxCore(EDMXFile edmx, Entity[] entities)
		{
			// The passes below have to run in this order, because each one looks up types, sets or
			// associations by name that an earlier pass created.
			OutputManager.Inform("Adding entities to edmx file", PriorityLevel.Debug);

			// Each entity is expanded into its inheritance chain, so a base entity can be visited
			// once per chain; AddEntityToEdmx obtains its types and sets through GetOrCreate
			// lookups.
			foreach (var entity in entities.SelectMany(e => e.GetInheritanceChain()))
			{
				OutputManager.Inform($"Start generation of entity {entity.Name}", PriorityLevel.Debug);

				// All three complex-type kinds are left out of entity creation, but they still get
				// the start and end log lines.
				if (entity.EmbeddedEntityType != EmbeddedEntityTypeEnum.ComplextType
					&& entity.EmbeddedEntityType != EmbeddedEntityTypeEnum.ComplextTypeChild
					&& entity.EmbeddedEntityType != EmbeddedEntityTypeEnum.ComplextTypeParent)
				{
					// An entity with zero properties produces no store or model type and is only
					// logged.
					if (entity.Properties.Count == 0)
						OutputManager.Inform($"Entity {entity.Name} has skipped validations.", PriorityLevel.Debug);
					else
						AddEntityToEdmx(edmx, entity);
				}

				OutputManager.Inform($"End generation of entity {entity.Name}", PriorityLevel.Debug);
			}

			// Inheritance handling needs every entity type from every chain to exist already,
			// because it finds them with FindEntityType.
			ManageInheritedEntities(edmx, entities);

			// Only entities with at least one property contribute navigation properties, but their
			// chains still bring in the navigation properties of their base entities.
			var entitiesToElaborate = entities.Where(e => e.Properties.Any()).ToList();

			// Sorting on !IsExternal puts external navigation properties (key false) first, and
			// OrderBy is stable within each group; external ones expect their dependent store
			// columns to exist already, while internal ones create them.
			foreach (var navigationProperty in entitiesToElaborate.SelectMany(e => e.GetInheritanceChain()).SelectMany(e => e.NavigationProperties).OrderBy(np => !np.IsExternal))
			{
				// Navigation properties are skipped by these name rules: dependent
				// AttributiEstesiValoriCO unless the principal name starts with AttributiEstesi,
				// and any dependent named StatoAttualeCO or PubblicazioneAttualeCO or starting
				// with DescrizioneLingua.
				if ((!navigationProperty.PrincipalEntityName.StartsWith("AttributiEstesi") && navigationProperty.DependentEntityName.Equals("AttributiEstesiValoriCO"))
					|| navigationProperty.DependentEntityName.Equals("StatoAttualeCO")
					|| navigationProperty.DependentEntityName.StartsWith("DescrizioneLingua")
					|| navigationProperty.DependentEntityName.Equals("PubblicazioneAttualeCO"))
					continue;

				// An association whose store or model name is already present (compared
				// case-insensitively) is skipped, for example when the same chain is reached
				// through a second entity.
				if (edmx.StorageModel.AssociationSets.Any(aSet => String.Compare(aSet.Name, navigationProperty.StoreAssociationName, StringComparison.OrdinalIgnoreCase) == 0)
					|| edmx.ConceptualModel.AssociationSets.Any(a => String.Compare(a.Name, navigationProperty.ModelAssociationName, StringComparison.OrdinalIgnoreCase) == 0))
					continue;

				OutputManager.Inform($"Start generation of navigation property {navigationProperty.DependentPropertyName}", PriorityLevel.Debug);

				AddNavigationProperty(edmx, navigationProperty);

				OutputManager.Inform($"End generation of navigation property {navigationProperty.DependentPropertyName}", PriorityLevel.Debug);
			}

			// Runs last because it needs the conceptual and store association sets created just
			// above.
			RemoveForeignKeyOnRelation(edmx, entities);
		}

		/// <summary>
		/// Adjusts derived entities after all types exist. For TablePerType it links the child
		/// table to the base table through the keys; for TablePerHierarchy it folds the child
		/// columns into the base table and adds a discriminator condition.
		/// </summary>
		private static void ManageInheritedEntities(EDMXFile edmx, Entity[] entities)
		{
			// Discriminator members are collected and removed only after the loop, because each
			// later derived type of the same hierarchy looks them up again with Single on the base
			// model type.
			var modelMemberPropertiesToRemove = new HashSet<ModelMemberProperty>();

			// Skip(1) drops the first element of each chain, and the assertion below expects every
			// remaining entity to have a base; entities reached through several chains are
			// processed only once, compared by name.
			foreach (var entity in entities.Where(e => e.HierarchyType != HierarchyType.None).SelectMany(e => e.GetInheritanceChain().Skip(1)).Distinct(new EdmxEntityComparer()))
			{
				Debug.Assert(entity.BaseEntity != null);

				// Verify that all properties use the same tablename
				Debug.Assert(entity.Properties.Select(p => p.TableName).Distinct().Count() <= 1);

				// Any value other than the two handled here, including None on a chain member,
				// ends in the exception in the default branch.
				switch (entity.HierarchyType)
				{
					case HierarchyType.TablePerType:
						// The table of each side is taken from its first property's TableName; the
						// assertion above guarantees that an entity uses only one table. A base
						// entity with no properties would make First throw.
						var baseStoreEntityType = edmx.StorageModel.FindEntityType(entity.BaseEntity.Properties.First().TableName);
						var storeEntityType = edmx.StorageModel.FindEntityType(entity.Properties.First().TableName);
						var baseModelEntityType = edmx.ConceptualModel.FindEntityType(entity.BaseEntity.Name);
						var modelEntityType = edmx.ConceptualModel.FindEntityType(entity.Name);

						// The abstract flags are copied from the entities onto both conceptual
						// types.
						baseModelEntityType.IsAbstract = entity.BaseEntity.IsAbstract;
						modelEntityType.IsAbstract = entity.IsAbstract;

						var keysMemberProperties = baseStoreEntityType.MemberProperties.Where(p => p.IsKey);
						var propertyTuples = new List<Tuple<StoreMemberProperty, StoreMemberProperty>>();
						// The mapping is keyed by the base entity set's name, so all derived types
						// of one base share a single EntitySetMapping, which is created only the
						// first time.
						var entityMapping = edmx.CSMapping.GetMapping(baseModelEntityType.EntitySet.Name) ?? edmx.CSMapping.AddMapping(baseModelEntityType.EntitySet, baseStoreEntityType.EntitySet);

						// Each base key column is copied onto the child table, and the matching
						// base Property is added to the child entity, so the name lookup at the
						// child member loop finds the key.
						foreach (var keyProp in keysMemberProperties)
						{
							// Add key type into child class
							var storeProp = storeEntityType.AddMember(keyProp.Name, keyProp.DataType);
							storeProp.IsKey = keyProp.IsKey;
							storeProp.Nullable = keyProp.Nullable;
							storeProp.FixedLength = keyProp.FixedLength;
							storeProp.MaxLength = keyProp.MaxLength;
							// Single throws if the base entity has no property, or more than one,
							// whose FieldName equals the key column name.
							entity.Properties.Add(entity.BaseEntity.Properties.Single(p => p.FieldName == keyProp.Name));

							// Save key type for relation
							propertyTuples.Add(Tuple.Create(keyProp, storeProp));
						}

						// For example, entity Car with base Vehicle gives
						// "FK_Car_Inheriths_Vehicle_AutoGen".
						var fkName = $"FK_{entity.Name}_Inheriths_{entity.BaseEntity.Name}_AutoGen";
						// The child table is the first set, with multiplicity One, and the base
						// table has ZeroOrOne; each tuple pairs a base key with its copy on the
						// child.
						var assoc = edmx.StorageModel.AddAssociation(
							fkName,
							storeEntityType.EntitySet,
							baseStoreEntityType.EntitySet,
							MultiplicityTypeEnum.One,
							MultiplicityTypeEnum.ZeroOrOne,
							propertyTuples);
						// Deleting a base row cascades to its child row.
						assoc.ToDeleteAction = DeleteActionEnum.Cascade;

						// Add member to child
						foreach (var memberProperty in modelEntityType.MemberProperties)
						{
							// Maps members declared on the child type, plus keys, to child table
							// columns through the entity's FieldName; inherited non-key members
							// are mapped by the base loop below.
							if (memberProperty.EntityType.Name == modelEntityType.Name || memberProperty.IsKey)
							{
								var p = entity.Properties.Single(property => property.Name == memberProperty.Name);
								entityMapping.AddMemberMapping(memberProperty, storeEntityType.MemberProperties.Single(property => property.Name == p.FieldName), modelEntityType);
							}
						}

						// Base-declared members and keys are mapped to the base table within the
						// same shared mapping.
						foreach (var memberProperty in baseModelEntityType.MemberProperties)
						{
							if (memberProperty.EntityType.Name == baseModelEntityType.Name || memberProperty.IsKey)
							{
								var p = entity.BaseEntity.Properties.Single(property => property.Name == memberProperty.Name);
								entityMapping.AddMemberMapping(memberProperty, baseStoreEntityType.MemberProperties.Single(property => property.Name == p.FieldName), baseModelEntityType);
							}
						}
						break;
					case HierarchyType.TablePerHierarchy:

						#region TablePerHierarchy
						// The model member corresponding to the discriminator column will be
						// removed after its mapping has been removed
						var p_discriminatorModelMemberToRemove = modelMemberPropertiesToRemove;

						var p_baseStoreEntity = edmx.StorageModel.FindEntityType(entity.BaseEntity.Properties.First().TableName);
						var p_store = edmx.StorageModel.FindEntityType(entity.Properties.First().TableName);
						var p_baseModelEntity = edmx.ConceptualModel.FindEntityType(entity.BaseEntity.Name);
						var p_model = edmx.ConceptualModel.FindEntityType(entity.Name);

						// Debug builds require the base of a TablePerHierarchy hierarchy to be
						// abstract.
						Debug.Assert(entity.BaseEntity.IsAbstract);
						p_baseModelEntity.IsAbstract = entity.BaseEntity.IsAbstract;
						p_model.IsAbstract = entity.IsAbstract;

						// Add the properties of the derived table into the base table, if needed
						foreach (var storeProperty in p_store.MemberProperties.ToArray())
						{
							var baseStoreProperty = p_baseStoreEntity.GetMember(storeProperty.Name);
							if (baseStoreProperty == null)
							{
								baseStoreProperty = p_baseStoreEntity.AddMember(storeProperty.Name, storeProperty.DataType);
								baseStoreProperty.IsKey = storeProperty.IsKey;
								baseStoreProperty.Nullable = storeProperty.Nullable;
								baseStoreProperty.FixedLength = storeProperty.FixedLength;
								baseStoreProperty.MaxLength = storeProperty.MaxLength;
							}
						}

						// Add entity set mapping between conceptual value and storage for iherited tables
						var p_entityMapping = edmx.CSMapping.GetMapping(p_baseModelEntity.EntitySet.Name) ?? edmx.CSMapping.AddMapping(p_baseModelEntity.EntitySet, p_baseStoreEntity.EntitySet);
						p_entityMapping.AddEntityTypeMapping(p_model, p_baseStoreEntity);
						p_entityMapping.AddEntityTypeMapping(p_baseModelEntity, p_baseStoreEntity);

						// Add mapping for properties defined in the derived entity and for the keys
						foreach (var baseModelProperty in p_model.MemberProperties)
						{
							if (baseModelProperty.EntityType.Name == p_model.Name || baseModelProperty.IsKey)
							{
								var storeProperties = p_entityMapping.StoreEntitySets.SelectMany(mp => mp.EntityType.MemberProperties.Where(mpn => mpn.Name.Equals(baseModelProperty.Name))).ToList();
								if (storeProperties.Count > 0)
								{
									foreach (var storeProperty in storeProperties)
									{
										p_entityMapping.AddMemberMapping(baseModelProperty, storeProperty, p_model);
									}
								}
							}
						}

						// Add mapping for properties inherited by the derived entity
						foreach (var baseModelProperty in p_model.MemberProperties.Where(e => e.EntityType.Name != p_model.Name))
						{
							var storeProperties = p_entityMapping.StoreEntitySets.SelectMany(mp => mp.EntityType.MemberProperties.Where(mpn => mpn.Name.Equals(baseModelProperty.Name))).ToList();
							if (storeProperties.Count > 0)
							{
								foreach (var storeProperty in storeProperties)
								{
									p_entityMapping.AddMemberMapping(baseModelProperty, storeProperty, baseModelProperty.EntityType);
								}
							}
						}

						// Add discriminator condition mapping
						var discriminatorStoreProperty = p_baseStoreEntity.MemberProperties.Single(mp => mp.Name == entity.DiscriminatorColumn);
						var discriminatorModelProperty = p_baseModelEntity.MemberProperties.Single(mp => mp.Name == entity.DiscriminatorColumn);
						// The derived type is selected by entity.MappingCondition on the
						// discriminator column, and the column's member mapping is then removed,
						// so it is mapped only through the condition.
						p_entityMapping.AddMappingCondition(p_model, discriminatorStoreProperty, entity.MappingCondition);
						p_entityMapping.RemoveMemberMapping(discriminatorStoreProperty);

						// The base model entity should not have it anymore because
						// the condition mapping has been set
						p_discriminatorModelMemberToRemove.Add(discriminatorModelProperty);
						break;

						#endregion
					default:
						throw new ArgumentOutOfRangeException(nameof(entities), entity.HierarchyType, "Unexpected HierarchyType value for entity " + entity.Name);

				}
			}

			// The HashSet ensures that a discriminator shared by several derived types is removed
			// once.
			foreach (var modelMemberPropertyToRemove in modelMemberPropertiesToRemove)
			{
				modelMemberPropertyToRemove.Remove();
			}
		}

		/// <summary>
		/// For every property with foreign-key info, finds the conceptual association by its exact
		/// model name and, when it exists, gets or creates an association mapping to the store
		/// association; Single throws if that store association is missing or duplicated.
		/// </summary>
		private static void RemoveForeignKeyOnRelation(EDMXFile edmx, Entity[] entities)
		{
			foreach (var entity in entities.Select(e => new { Entity = e, Properties = e.Properties.Where(p => p.ForeignKeyInfos.Any()) }).Where(e => e.Properties.Any()))
			{
				foreach (var p in entity.Properties)
				{
					foreach (var foreignKeyInfo in p.ForeignKeyInfos)
					{
						var modelAssoc = edmx.ConceptualModel.AssociationSets.SingleOrDefault(ass => ass.Name == foreignKeyInfo.ModelAssociationName);
						if (modelAssoc != null)
						{
							var storeAssoc = edmx.StorageModel.AssociationSets.Single(ass => ass.Name == foreignKeyInfo.StoreAssociationName);
							edmx.CSMapping.GetOrCreateAssociationMapping(foreignKeyInfo.ModelAssociationName, modelAssoc, storeAssoc);
						}
					}
				}
			}
		}

		/// <summary>
		/// Adds a store association and a conceptual association for one navigation property,
		/// creating the principal's sets, types and members where they are missing.
		/// </summary>
		private void AddNavigationProperty(EDMXFile edmx, EntityNavigationProperty navigationProperty)
		{
			// The returned set's type may differ from the requested entity, so the name checks
			// below re-resolve each type by name.
			ModelEntitySet principalModelEntitySet = edmx.ConceptualModel.GetOrCurrentOrBaseOrCreateEntitySet(
				navigationProperty.PrincipalEntitySetName,
				navigationProperty.PrincipalEntityName);
			ModelEntitySet dependentModelEntitySet = edmx.ConceptualModel.GetOrCurrentOrBaseOrCreateEntitySet(
				navigationProperty.DependentEntitySetName,
				navigationProperty.DependentEntityName);
			ModelEntityType principalModelEntityType = principalModelEntitySet.EntityType;
			ModelEntityType dependentModelEntityType = dependentModelEntitySet.EntityType;

			// A principal set that has no type yet is given a newly created or existing type of
			// the principal's name.
			if (principalModelEntityType == null)
			{
				principalModelEntityType = edmx.ConceptualModel.GetOrCreateEntityType(navigationProperty.PrincipalEntityName);
				principalModelEntitySet.EntityType = principalModelEntityType;
			}

			// When the set belongs to another type, the navigation is attached to the named type
			// instead.
			if (principalModelEntityType.Name != navigationProperty.PrincipalEntityName)
			{
				principalModelEntityType = edmx.ConceptualModel.FindEntityType(navigationProperty.PrincipalEntityName);
			}

			if (dependentModelEntityType.Name != navigationProperty.DependentEntityName)
			{
				dependentModelEntityType = edmx.ConceptualModel.FindEntityType(navigationProperty.DependentEntityName);
			}

			// Returns early only when both the dependent and the principal navigation names
			// already exist (case-insensitive); one side alone does not stop creation.
			if (dependentModelEntityType.NavigationProperties.Any(np => String.Compare(np.Name, navigationProperty.DependentPropertyName, StringComparison.OrdinalIgnoreCase) == 0) &&
				principalModelEntityType.NavigationProperties.Any(np => String.Compare(np.Name, navigationProperty.PrincipalPropertyName, StringComparison.OrdinalIgnoreCase) == 0))
			{
				OutputManager.Inform($"Skipping creation of navigation property {navigationProperty.DependentPropertyName} on entity {navigationProperty.DependentEntityName} because already exist", PriorityLevel.Debug);
				return;
			}

			StoreEntitySet principalStoreEntitySet = edmx.StorageModel.GetOrCreateEntitySet(navigationProperty.PrincipalTableName);
			StoreEntitySet dependentStoreEntitySet = edmx.StorageModel.GetOrCreateEntitySet(navigationProperty.DependentTableName);
			StoreEntityType principalStoreEntityType = principalStoreEntitySet.EntityType;
			StoreEntityType dependentStoreEntityType = dependentStoreEntitySet.EntityType;

			// Create mapping only when principal is created
			EntitySetMapping principalEntityMapping = null;

			// Only a store principal type created here gets a new entity set mapping and schema;
			// an existing one keeps its own.
			if (principalStoreEntityType == null)
			{
				principalStoreEntityType = edmx.StorageModel.GetOrCreateEntityType(navigationProperty.PrincipalTableName);
				principalStoreEntitySet.EntityType = principalStoreEntityType;
				principalStoreEntitySet.Schema = _schemaName;
				principalEntityMapping = edmx.CSMapping.AddMapping(principalModelEntitySet, principalStoreEntitySet);
			}

			List<Tuple<StoreMemberProperty, StoreMemberProperty>> storeKeys;
			List<Tuple<ModelMemberProperty, ModelMemberProperty>> modelKeys = null; // not used for FK

			// In StoreKeys, external properties read Item1 as the dependent column (which must
			// exist) and Item2 as the principal column (created if missing); internal properties
			// reverse this: Item2 is created on the dependent and Item1 must exist on the
			// principal.
			if (navigationProperty.IsExternal)
			{
				// Store Dependent and Principal must be reinterpreted for the "cross" keys
				storeKeys = navigationProperty.StoreKeys.Select(key =>
					Tuple.Create(
						dependentStoreEntityType.GetMember(key.Item1), // Must be already defined
						principalStoreEntityType.GetOrCreateMember(key.Item2))).ToList();

				// Model keys are built only for associations that are not foreign keys; for
				// foreign keys they remain null.
				if (!navigationProperty.IsForeignKey)
					modelKeys = navigationProperty.ModelKeys.Select(key =>
						Tuple.Create(
							dependentModelEntityType.GetMember(key.Item1), // Must be already defined
							principalModelEntityType.GetOrCreateMember(key.Item2))).ToList();
			}
			else
			{
				storeKeys = navigationProperty.StoreKeys.Select(key =>
					Tuple.Create(
						dependentStoreEntityType.GetOrCreateMember(key.Item2),
						principalStoreEntityType.GetMember(key.Item1))).ToList();

				if (!navigationProperty.IsForeignKey)
					modelKeys = navigationProperty.ModelKeys.Select(key =>
						Tuple.Create(
							dependentModelEntityType.GetOrCreateMember(key.Item2),
							principalModelEntityType.GetMember(key.Item1))).ToList();
			}

			// Multiplicities start from the navigation property and change only in the one-to-one
			// case below.
			var dependentStoreMultiplicity = navigationProperty.DependantMultiplicity;
			var dependentModelMultiplicity = navigationProperty.DependantMultiplicity;
			var principalStoreMultiplicity = navigationProperty.PrincipalMultiplicity;
			var principalModelMultiplicity = navigationProperty.PrincipalMultiplicity;

			// Example: dependent table keys {OrderId, LineNo} with only OrderId among the store
			// keys give Partially, so both dependent sides become ZeroOrMany; a full match sets
			// only the store dependent to One and leaves the model side unchanged.
			if (navigationProperty.PrincipalMultiplicity.IsSingleMultiplicity() && navigationProperty.DependantMultiplicity.IsSingleMultiplicity())
			{
				switch (GetKeyCoincidenceLevel(navigationProperty, dependentStoreEntitySet))
				{
					case KeyCoincidenceLevel.None:
					case KeyCoincidenceLevel.Partially:
						dependentStoreMultiplicity = MultiplicityTypeEnum.ZeroOrMany;
						dependentModelMultiplicity = MultiplicityTypeEnum.ZeroOrMany;
						break;
					case KeyCoincidenceLevel.Totally:
						dependentStoreMultiplicity = MultiplicityTypeEnum.One;
						break;
				}
			}

			// Dependent comes first, then principal, matching the order of the pairs in storeKeys.
			StoreAssociationSet storeAssociation = edmx.StorageModel.AddAssociation(
				navigationProperty.StoreAssociationName,
				dependentStoreEntitySet,
				principalStoreEntitySet,
				dependentStoreMultiplicity,
				principalStoreMultiplicity,
				storeKeys);

			ModelAssociationSet modelAssociation;

			// The two branches differ only in the key list: foreign-key associations get null
			// keys.
			if (!navigationProperty.IsForeignKey)
				modelAssociation = edmx.ConceptualModel.AddAssociation(
					navigationProperty.ModelAssociationName,
					dependentModelEntitySet,
					principalModelEntitySet,
					dependentModelEntityType,
					principalModelEntityType,
					dependentModelMultiplicity,
					principalModelMultiplicity,
					navigationProperty.DependentPropertyName,
					navigationProperty.PrincipalPropertyName,
					modelKeys);
			else
				modelAssociation = edmx.ConceptualModel.AddAssociation(
					navigationProperty.ModelAssociationName,
					dependentModelEntitySet,
					principalModelEntitySet,
					dependentModelEntityType,
					principalModelEntityType,
					dependentModelMultiplicity,
					principalModelMultiplicity,
					navigationProperty.DependentPropertyName,
					navigationProperty.PrincipalPropertyName,
					null);

			// Internal associations cascade deletes on both the store and the model side; external
			// ones keep their default delete action.
			if (!navigationProperty.IsExternal)
			{
				storeAssociation.ToDeleteAction = modelAssociation.ToDeleteAction
											= DeleteActionEnum.Cascade;
			}

			// Add relation mapping when is a relation from child to parent
			if (principalEntityMapping != null && !navigationProperty.IsForeignKey)
			{
				for (int i = 0; i < storeKeys.Count; i++)
				{
					var modelMember = modelKeys[i].Item2;
					var storeMember = storeKeys[i].Item2;
					principalEntityMapping.AddMemberMapping(modelMember, storeMember);
				}
			}
		}

		/// <summary>
		/// Describes how much of the dependent table's key is covered by the association's store
		/// keys.
		/// </summary>
		private enum KeyCoincidenceLevel
		{
			None = 0,
			Partially = 1,
			Totally = 2,
		}

		/// <summary>
		/// Counts the store keys whose dependent-side column (chosen by IsExternal, as in
		/// AddNavigationProperty) is a key column of the dependent table.
		/// </summary>
		private KeyCoincidenceLevel GetKeyCoincidenceLevel(EntityNavigationProperty navigationProperty, StoreEntitySet depStoreEntitySet)
		{
			int result = 0;
			foreach (var key in navigationProperty.StoreKeys)
			{
				var itemName = navigationProperty.IsExternal ? key.Item1 : key.Item2; // set depending on reversing
				if (depStoreEntitySet.EntityType.MemberProperties.Any(mp => mp.Name == itemName && mp.IsKey))
				{
					result++;
				}
			}

			// Totally requires three equal counts: matched keys, table keys and store keys. For
			// example, 2 table keys, 3 store keys and 2 matches give Partially, and a table with
			// no keys and no store keys counts as Totally.
			int totalKeyCnt = depStoreEntitySet.EntityType.MemberProperties.Count(mp => mp.IsKey);

			if (totalKeyCnt == result && totalKeyCnt == navigationProperty.StoreKeys.Count)
				return KeyCoincidenceLevel.Totally;

			if (result > 0)
				return KeyCoincidenceLevel.Partially;

			return KeyCoincidenceLevel.None;
		}

		/// <summary>
		/// Creates the model type and one store type per table for an entity, and maps members
		/// where a mapping exists.
		/// </summary>
		private void AddEntityToEdmx(EDMXFile edmx, Entity entity)
		{
			// Creates the base types first, so a derived model type always has its base available.
			var modelEntity = CreateModeEntity(edmx, entity);

			// If there is no inheritance, create the model entityset and EntitySetMapping
			ModelEntitySet modelEntitySet = null;

			// if entity has no parent, need to create model entity set
			if (entity.BaseEntity == null)
			{
				modelEntitySet = edmx.ConceptualModel.GetOrCreateEntitySet(entity.EntitySetName);
				modelEntitySet.EntityType = modelEntity;
				// This should be enought to allow the default code generation to produce some code
				modelEntitySet.FullTypeName = entity.FullTypeName;
			}

			// Create a store entity (Db Table) for each entity table (mean per each different table name)
			// Create different storeEntityType and Set for the same model entity (inheritance: example TablePerType e TablePerConcreteType)
			StoreEntityType baseStoreEntityType = null;
			StoreEntitySet baseStoreEntitySet = null;
			EntitySetMapping entityMapping = null;
			// GroupBy keeps the order in which tables first appear; each table after the first is
			// keyed to the previous one, so tables A, B, C link B to A and C to B.
			foreach (var prop_group in entity.Properties.GroupBy(prop => new { prop.TableName }))
			{
				var tableName = prop_group.Key.TableName;
				// Verify if there is some member in the primary table
				var exist_base_store_entity = (baseStoreEntityType != null);
				IEnumerable<StoreMemberProperty> keysMemberProperties = null;
				StoreEntitySet baseStoreEntity = null;
				if (exist_base_store_entity)
				{
					keysMemberProperties = baseStoreEntityType.MemberProperties.Where(p => p.IsKey);
					baseStoreEntity = baseStoreEntitySet;
				}

				// Create a store entity type for the table
				var storeEntityType = edmx.StorageModel.GetOrCreateEntityType(tableName);

				// Create a store entity set for each table and set information and relationship with entity
				var storeEntitySet = edmx.StorageModel.GetOrCreateEntitySet(tableName);
				storeEntitySet.TableName = tableName;
				storeEntitySet.Schema = _schemaName;
				storeEntitySet.EntityType = storeEntityType;

				// Create Mapping for the all entities set (inheritance include)
				if (modelEntitySet != null && !entity.HasDerived)
				{
					// A mapping is made only for a root entity with no derived types; it is
					// created for the first table and found again by name for later tables.
					// Entities with hierarchies are mapped by ManageInheritedEntities.
					entityMapping = edmx.CSMapping.GetMapping(modelEntitySet.Name) ?? edmx.CSMapping.AddMapping(modelEntitySet, storeEntitySet);
				}

				// Add relations between sub table and base inherited table
				if (exist_base_store_entity)
				{
					System.Diagnostics.Debug.Assert(keysMemberProperties != null);
					var propertyTuples = new List<Tuple<StoreMemberProperty, StoreMemberProperty>>();

					// Add primary keys to store entity
					foreach (var keyProp in keysMemberProperties)
					{
						// Key columns of the previous table are copied with AddMember, then mapped
						// to the model member of the same name when a mapping exists.
						var newKeyProperty = storeEntityType.AddMember(keyProp.Name, keyProp.DataType);
						newKeyProperty.IsKey = keyProp.IsKey;
						newKeyProperty.Nullable = keyProp.Nullable;
						newKeyProperty.FixedLength = keyProp.FixedLength;
						newKeyProperty.MaxLength = keyProp.MaxLength;

						var modelKeyProperty = modelEntity.GetMember(keyProp.Name);
						if (entityMapping != null)
						{
							entityMapping.AddMemberMapping(modelKeyProperty, newKeyProperty, modelEntity);
						}

						// Save name for relation
						propertyTuples.Add(Tuple.Create(keyProp, newKeyProperty));
					}

					// Example: base table A and table B give "FK__A__B__AutoGenerated", with B as
					// the One side and A as ZeroOrOne.
					var fkName = $"FK__{baseStoreEntity.TableName}__{storeEntitySet.TableName}__AutoGenerated";
					edmx.StorageModel.AddAssociation(fkName, storeEntitySet, baseStoreEntity, MultiplicityTypeEnum.One, MultiplicityTypeEnum.ZeroOrOne, propertyTuples);
				}

				// Key properties are handled first, then the rest by name; store members use
				// FieldName and model members use Name.
				foreach (var prop in prop_group.OrderBy(p => !p.IsDbKey).ThenBy(p => p.Name))
				{
					var storeMemberProperty = storeEntityType.GetOrCreateMember(prop.FieldName, prop.StoreType);

					storeMemberProperty.DefaultValue = prop.DefaultValue;
					storeMemberProperty.StoreGeneratedPattern = prop.StoreGeneratedPattern;

					// If concurrency mode is set, overwrite the default value NONE
					if (prop.ConcurrencyMode != ConcurrencyMode.None)
					{
						storeMemberProperty.ConcurrencyMode = prop.ConcurrencyMode;
					}

					// Do not create model member for fk
					ModelMemberProperty modelMember = null;
					// A property with foreign-key info gets only a store column; its relation
					// comes from the association mappings added later.
					if (!prop.ForeignKeyInfos.Any())
					{
						// We assume that the name are valid identifiers and are not reserved as the other members
						modelMember = modelEntity.GetOrCreateMember(prop.Name, prop.Type, prop.AllowDbNulls);
						// Keys are never nullable: AllowDbNulls true with IsDbKey true gives
						// Nullable false on both sides.
						if (prop.IsDbKey) storeMemberProperty.IsKey = modelMember.IsKey = true;
						storeMemberProperty.Nullable = modelMember.Nullable = prop.AllowDbNulls && !prop.IsDbKey;
						storeMemberProperty.DataType = prop.StoreType;

						// Lookup is case-insensitive and returns null instead of throwing; an
						// unresolved name is kept as a raw TypeName.
						Type tpeOfProp = Type.GetType(prop.Type, false, true);
						if (tpeOfProp != null)
						{
							modelMember.Type = tpeOfProp;
						}
						else
						{
							modelMember.TypeName = prop.Type;
						}
					}
					else
					{
						storeMemberProperty.Nullable = prop.AllowDbNulls; // StoreMemberProperty.Nullable and the field AllowDBNull has the same function name to be set by the database so
						storeMemberProperty.DataType = prop.StoreType;
					}

					switch (prop.PropertyType)
					{
						case PropertyType.Standard:
							break;
						case PropertyType.RCData:
						case PropertyType.VCData:
							storeMemberProperty.FixedLength = prop.FixedLength;
							storeMemberProperty.MaxLength = prop.MaxLength;
							if (modelMember != null)
							{
								modelMember.FixedLength = prop.FixedLength;
								modelMember.MaxLength = prop.MaxLength;
							}
							// A MaxLength of -1 appends "(max)" unless it is already there
							// (case-insensitive): "nvarchar" becomes "nvarchar(max)", while
							// "VARCHAR(MAX)" stays unchanged.
							if (prop.MaxLength == -1)
							{
								var typeName = storeMemberProperty.DataType;
								if (!typeName.EndsWith("(max)", StringComparison.OrdinalIgnoreCase))
								{
									typeName += "(max)";
								}
								storeMemberProperty.DataType = typeName;
							}
							break;
						default:
							// Only Standard, RCData and VCData are accepted.
							throw new ArgumentOutOfRangeException(nameof(entity), prop.PropertyType, "Unexpected property type for property " + prop.Name);
					}

					if (modelMember != null)
					{
						// StoreGeneratedPattern is copied to every model member, but the
						// concurrency mode and the member mapping only when a mapping exists.
						modelMember.StoreGeneratedPattern = storeMemberProperty.StoreGeneratedPattern;
						if (entityMapping != null)
						{
							modelMember.ConcurrencyMode = storeMemberProperty.ConcurrencyMode;
							entityMapping.AddMemberMapping(modelMember, storeMemberProperty);
						}
					}
				}

				// The current table is the base of the next one
				baseStoreEntityType = storeEntityType;
				// The current table becomes the base for the next table group.
				baseStoreEntitySet = storeEntitySet;
			}
		}

		/// <summary>
		/// Recurses through BaseEntity until it reaches an entity with HierarchyType None, creating
		/// each base type before the type derived from it.
		/// </summary>
		private ModelEntityType CreateModeEntity(EDMXFile edmx, Entity entity)
		{
			if (entity.HierarchyType != HierarchyType.None)
				return edmx.ConceptualModel.GetOrCreateEntityType(entity.Name, CreateModeEntity(edmx, entity.BaseEntity));

			return edmx.ConceptualModel.GetOrCreateEntityType(entity.Name);
		}

		public void SaveEdmx(EDMXFile edmx, string location)
		{
			// The base's GenerateFile handles writing to location, with edmx.Save supplying the
			// content.
			GenerateFile(location, edmx.Save);
		}

		public void GenerateObjectContext(EDMXFile edmx, string fileName, string nameSpace)
		{
			GenerateCode(
				new ObjectContextCompilationUnitGenerator(edmx, fileName, nameSpace),
				cu => new ObjectContextTemplate(cu)
			);
		}

		public void GenerateObjectContextFactory(string fileName, string nameSpace, IEnumerable<string> assemblyNames)
		{
			GenerateCode(new ObjectContextFactoryCompilationUnitGenerator(fileName, nameSpace, assemblyNames));
		}

		/// <summary>
		/// Deletes earlier outputs through the deletion strategy, runs EdmGen, and rewrites
		/// outputFile from the views template only when EdmGen returns a parameter; the EdmGen
		/// result is returned either way.
		/// </summary>
		public ViewGenerationResult GenerateViews(string edmxFile, string outputFile, string xmlFile)
		{
			DeleteFileStrategy.HandleFileDeletion(outputFile);
			DeleteFileStrategy.HandleFileDeletion(xmlFile);

			ViewClassParameter param;
			string nameAndNameSpace = Config.ApplicationOptions.Edmx.ObjectContextSettings.Namespace.CSharpConcat(Config.ApplicationOptions.Edmx.ObjectContextSettings.ClassName);
			var result = EdmGen.GenerateViews(OutputManager, nameAndNameSpace, edmxFile, outputFile, xmlFile, Config.ApplicationOptions.Edmx.ObjectContextSettings.Namespace, out param);

			if (param != null)
			{
				var t4Template = new EntityFrameworkViewsTemplate(param);
				TransformTemplate(t4Template.TransformText, outputFile);
			}

			return result;
		}

		/// <summary>
		/// Treats entities as equal when their names match; the hash uses the same name, so it
		/// stays consistent with Equals.
		/// </summary>
		internal sealed class EdmxEntityComparer : IEqualityComparer<Entity>
		{
			#region IEqualityComparer<Entity> Members

			public bool Equals(Entity x, Entity y)
			{
				return x.Name == y.Name;
			}

			public int GetHashCode(Entity obj)
			{
				return obj.Name.GetHashCode();
			}

			#endregion
		}
	}
}
