/*
 * Builds the EDMX model objects (entities with scalar properties, navigation properties and
 * foreign key data) from metadata entity descriptors. GetEntities filters and orders the
 * descriptors, then lazily yields one Entity per unmarked descriptor. GetEntity maps db-mapped
 * properties through BuildEntityProperty, then turns internal, child and external relations into
 * navigation properties or foreign key entries, and finally marks the descriptor. Within one
 * enumeration, a dictionary of entities that have derived types is shared so that each derived
 * entity can link to its already-built base. Relations whose association properties are Variante
 * or RichText are dropped when the entity also has such properties without a database mapping.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.Shared;
using PropertyType = SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx.PropertyType;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code {
	/// <summary>
	/// Each instance holds a marker and an output manager; the marker decides which descriptors are
	/// still to be built.
	/// </summary>
	internal class EdmxEntityService {
		/// <summary>
		/// Placeholders are principal class name, principal navigation property name and dependent
		/// class name, e.g. Order, Rows, OrderRow gives Model_Order_Rows_OrderRow.
		/// </summary>
		private const string ModelAssociationFormat = "Model_{0}_{1}_{2}";
		/// <summary>
		/// Same pattern as the model name, so the store and model association names for one
		/// relation differ only by prefix.
		/// </summary>
		private const string StoreAssociationFormat = "Store_{0}_{1}_{2}";
		private IOutputManager _outputManager;
		/// <summary>
		/// Records descriptors already turned into entities: GetEntities skips marked ones and
		/// GetEntity marks each one it builds, so a descriptor is emitted at most once per marker.
		/// </summary>
		private readonly IMarker<IEntityDescriptor> _marker;

		#region Comparer
		/// <summary>
		/// Used by GetEntity to drop duplicate child relations before foreign key setup.
		/// </summary>
		private readonly MetaDataService.RelationComparer _cmp = new MetaDataService.RelationComparer();
		#endregion Comparer

		internal EdmxEntityService(IMarker<IEntityDescriptor> marker) {
			if (marker == null) throw new ArgumentNullException("marker");
			this._marker = marker;
			this._outputManager = new NullOutputManager();
		}

		public IOutputManager OutputManager {
			get { return this._outputManager; }
			// A null value is replaced by a NullOutputManager, so the property never returns null.
			set { this._outputManager = value ?? (new NullOutputManager()); }
		}

		/// <summary>
		/// Iterator: nothing is built until the caller enumerates, and the base-entity dictionary
		/// is new for every enumeration.
		/// </summary>
		internal IEnumerable<Entity> GetEntities() {
			Dictionary<string, Entity> entityWithDerived = new Dictionary<string, Entity>();
			// Keeps every type except Generic and LongOperation and drops names starting with
			// "DescrizioneLingua". The stable OrderBy puts entities without a base ahead of
			// derived ones, so a base is built before its subclasses.
			IList<IEntityDescriptor> entitiesdescriptors = MetaDataService.GetAllEntities()
																		.Where(e => this.IsGeneratedEntity(e) && !this.IsLongOperationEntity(e) && !e.EntityName.StartsWith("DescrizioneLingua"))
																		.OrderBy(e => e.TypeInfoDescriptor.BaseEntityDescriptor != null)
																		.ToList();
			foreach(IEntityDescriptor entityDescriptor in entitiesdescriptors) {
				// Descriptors marked by an earlier build are skipped. GetEntity marks each
				// descriptor as it goes, so a second enumeration with the same marker yields
				// nothing.
				if(this._marker.IsMarked(entityDescriptor)) { continue; }
				Entity entities = this.GetEntity(entityDescriptor, entityWithDerived);
				yield return entities;
			}
		}

		/// <summary>
		/// The result links to other entities through BaseEntity, so the dictionary must already
		/// hold any base built in this enumeration.
		/// </summary>
		private Entity GetEntity(IEntityDescriptor entityDescriptor, Dictionary<string, Entity> entityWithDerived) {
			Debug.Assert(entityDescriptor != null);
			Debug.Assert(entityDescriptor.BizDescriptor != null);
			Entity entity = new Entity {
				Name = entityDescriptor.GetClassName(),
				EntitySetName = entityDescriptor.GetClassSetName(),
				FullTypeName = entityDescriptor.TypeInfoDescriptor.Activation.FullClassName,
				EmbeddedEntityType = entityDescriptor.EmbeddedEntityType
			};

			// The base is looked up by class name. The dictionary indexer throws
			// KeyNotFoundException unless that base was built earlier in the same enumeration and
			// registered as having derived entities.
			if(entityDescriptor.HasBaseClass()) {
				string baseEntityName = entityDescriptor.GetBaseTypeInfoDescriptor().GetClassName();
				entity.BaseEntity = entityWithDerived[baseEntityName];
				entity.HierarchyType = entityDescriptor.HierarchyType;

				if(entity.HierarchyType == HierarchyType.TPH) {
					// la classe base è astratta, devi avere almeno una sottoclasse che la estende
					entity.BaseEntity.IsAbstract = true;
					// For TPH the discriminator column is the TPH property name and the condition
					// value distinguishes this subclass in the shared table.
					entity.DiscriminatorColumn = entityDescriptor.TPHPropertyDescriptor.PropertyName;
					entity.MappingCondition = entityDescriptor.TPHDiscriminatorValue;
				}
			}

			// Registration lets later subclasses find this entity. Dictionary.Add throws if two
			// entities with derived types share a class name.
			if(entityDescriptor.DerivedEntities.Any()) {
				entity.HasDerived = true;
				entityWithDerived.Add(entity.Name, entity);
			}


			// Scalar properties come only from db-mapped properties, plus the TPH discriminator,
			// each converted by BuildEntityProperty.
			IEnumerable<IPropertyDescriptor> dbMappedProperties = MetaDataService.GetDbMappedEntityPropertiesAndTPH(entityDescriptor);
			foreach(IPropertyDescriptor propertyDescriptor in dbMappedProperties) {
				EntityProperty entityProperty = BuildEntityProperty(propertyDescriptor);
				entity.Properties.Add(entityProperty);
			}

			IPropertyDescriptorCollection notDbMappedProperties = entityDescriptor.Properties;
			// Reads all properties of the descriptor, not only db-mapped ones. The flag is true
			// when at least one property without a DB map is Variante or RichText, and it gates
			// the relation skips below.
			bool hasVarianteNotDbMapped = notDbMappedProperties
				.Where(p => p.PropertyDBMapDescriptor == null)
				.Select(p => p.PropertyDomainInfo)
				.Any(d => d.GEType == FormatTypeEnum.Variante || d.GEType == FormatTypeEnum.RichText);

			// Each internal relation is validated first, so a disallowed pairing throws even if
			// the relation would be skipped afterwards. It is oriented with ReverseIfNeeded before
			// the navigation property is built.
			IEnumerable<IRelationDescriptor> internalRelations = MetaDataService.GetInternalRelationsForEntity(entityDescriptor);
			foreach(IRelationDescriptor internalRelation in internalRelations) {
				this.CheckIfRelationIsAllowed(internalRelation, isExternal: false);

				if(IsRelationWithVarianteField(internalRelation, hasVarianteNotDbMapped)) continue;

				EntityNavigationProperty entityNavigationProperty = BuildEntityNavigationProperty(entity,
					internalRelation.ReverseIfNeeded(true), isExternal: false);
				entity.NavigationProperties.Add(entityNavigationProperty);
			}

			// Child relations flagged ExcludeForeignKeyOnEntity become foreign key entries on this
			// entity's scalar properties instead of navigation properties. Duplicates are removed
			// with the relation comparer so each foreign key is added once.
			IEnumerable<IRelationDescriptor> childExcludedForeignKeyRelations = MetaDataService.GetChildInternalRelationsForEntity(entityDescriptor);
			IEnumerable<IRelationDescriptor> visitedExcludedFKRelations = childExcludedForeignKeyRelations
				.Where(rel => rel.ExcludeForeignKeyOnEntity)
				.Distinct(this._cmp);
			foreach(IRelationDescriptor relation in visitedExcludedFKRelations) {
				if(IsRelationWithVarianteField(relation, hasVarianteNotDbMapped)) continue;
				SetupInternalFk(relation, entity);
			}

			IEnumerable<IRelationDescriptor> externalRelations = MetaDataService.GetTypedExternalRelationsForEntity(entityDescriptor);
			// External relations flagged ExternalNotDBMapped produce nothing here.
			foreach(IRelationDescriptor externalRelation in externalRelations.Where(er => er.ExternalNotDBMapped == false)) {
				this.CheckIfRelationIsAllowed(externalRelation, isExternal: true);

				if(IsRelationWithVarianteField(externalRelation, hasVarianteNotDbMapped)) continue;
				
				EntityNavigationProperty entityNavigationProperty = BuildEntityNavigationProperty(entity, externalRelation, isExternal: true);
				entity.NavigationProperties.Add(entityNavigationProperty);
			}

			// Marking happens only after the build completes, so a descriptor whose build throws
			// stays unmarked.
			this._marker.Mark(entityDescriptor);
			return entity;
		}

		/// <summary>
		/// Returns false at once when the entity has no non-db-mapped Variante/RichText property.
		/// Otherwise it returns true as soon as any principal or dependent association property has
		/// one of those two types. A null relation throws.
		/// </summary>
		private bool IsRelationWithVarianteField(IRelationDescriptor relation, bool hasVarianteNotDbMapped) {
			if(relation == null) throw new ArgumentNullException("relation");

			if(hasVarianteNotDbMapped == false) return false;

			foreach(IPropertyDescriptor apro in relation.PrincipalAssociationProperties) {
				if(apro.PropertyDomainInfo.GEType == FormatTypeEnum.Variante || apro.PropertyDomainInfo.GEType == FormatTypeEnum.RichText) return true;
			}
			foreach(IPropertyDescriptor apro in relation.DependentAssociationProperties) {
				if(apro.PropertyDomainInfo.GEType == FormatTypeEnum.Variante || apro.PropertyDomainInfo.GEType == FormatTypeEnum.RichText) return true;
			}

			return false;
		}

		/// <summary>
		/// External relations throw only when a non-LongOperation principal has a LongOperation
		/// dependent. Internal relations throw whenever exactly one side is LongOperation, so both
		/// sides must be LongOperation or neither.
		/// </summary>
		internal void CheckIfRelationIsAllowed(IRelationDescriptor relation, bool isExternal) {
			if(isExternal) {
				if(this.IsLongOperationEntity(relation.PrincipalEntityDescriptor) == false && this.IsLongOperationEntity(relation.DependentEntityDescriptor)) {
					throw new MetadataException(string.Format("External relation '{0}' between principal '{1}' of type '{2}' and dependent '{3}' of type '{4}' is not allowed",
					relation.RelationName, relation.PrincipalEntityDescriptor.EntityName, relation.PrincipalEntityDescriptor.EmbeddedEntityType, relation.DependentEntityDescriptor.EntityName,
					relation.DependentEntityDescriptor.EmbeddedEntityType));
				}
			} else {
				if((this.IsLongOperationEntity(relation.PrincipalEntityDescriptor) == false && this.IsLongOperationEntity(relation.DependentEntityDescriptor)) ||
					(this.IsLongOperationEntity(relation.PrincipalEntityDescriptor) && this.IsLongOperationEntity(relation.DependentEntityDescriptor) == false)) {
					throw new MetadataException(string.Format("External relation '{0}' between principal '{1}' of type '{2}' and dependent '{3}' of type '{4}' is not allowed",
					relation.RelationName, relation.PrincipalEntityDescriptor.EntityName, relation.PrincipalEntityDescriptor.EmbeddedEntityType, relation.DependentEntityDescriptor.EntityName,
					relation.DependentEntityDescriptor.EmbeddedEntityType));
				}
			}
		}

		private bool IsLongOperationEntity(IEntityDescriptor entityDescriptor) {
			return entityDescriptor.EmbeddedEntityType == EmbeddedEntityTypeEnum.LongOperation;
		}

		private bool IsGeneratedEntity(IEntityDescriptor entityDescriptor) {
			// Every type except Generic counts as generated, including LongOperation, which
			// GetEntities removes separately.
			return entityDescriptor.EmbeddedEntityType != EmbeddedEntityTypeEnum.Generic;
		}

		private static void SetupInternalFk(IRelationDescriptor relation, Entity entity) {
			// If the dependent properties form a multi-relation FK, no foreign key entry is
			// written.
			bool hasForeignKey = !MetaDataService.IsMultiRelationFk(relation.DependentEntityDescriptor, relation.DependentAssociationProperties);
			if(hasForeignKey == false) {
				// Cycle to skip MR with BitMask
				return;
			}
			IEnumerator<IPropertyDescriptor> principalAssociationPropertiesEnum = relation.PrincipalAssociationProperties.GetEnumerator();
			IEnumerator<IPropertyDescriptor> dependentAssociationPropertiesEnum = relation.DependentAssociationProperties.GetEnumerator();
			// Checks all dependent association properties, including ones that are not db-mapped.
			bool skipRelFk = relation.DependentAssociationProperties.Any(p => p.PropertyDBMapDescriptor.IsDbKey);
			if(skipRelFk) return; // Skip all R=> FK = PK

			// Properties are paired by position, and the loop stops at the end of the shorter
			// side.
			while(principalAssociationPropertiesEnum.MoveNext() && dependentAssociationPropertiesEnum.MoveNext()) {
				IPropertyDescriptor priAssProp = principalAssociationPropertiesEnum.Current;
				IPropertyDescriptor depAssProp = dependentAssociationPropertiesEnum.Current;
				Debug.Assert(entity.Name == relation.DependentEntityDescriptor.GetClassName());
				// The entity must be the relation's dependent, and exactly one scalar property
				// must have the dependent property's name, or Single throws.
				EntityProperty entityProperty = entity.Properties.Single(p => p.Name == depAssProp.PropertyName);
				// The table name comes from the principal side, and the association names use the
				// same formats as BuildEntityNavigationProperty, so both describe one association.
				var foreignKey = new ForeignKeyInfo {
					PrincipalTableName = priAssProp.PropertyDBMapDescriptor.TableName,
					StoreAssociationName = string.Format(StoreAssociationFormat, relation.PrincipalEntityDescriptor.GetClassName(),
							relation.PrincipalNavigationPropertyName,
							relation.DependentEntityDescriptor.GetClassName()),
					ModelAssociationName = string.Format(ModelAssociationFormat, relation.PrincipalEntityDescriptor.GetClassName(),
							relation.PrincipalNavigationPropertyName,
							relation.DependentEntityDescriptor.GetClassName())
				};
				entityProperty.ForeignKeyInfos.Add(foreignKey);
			}
		}

		/// <summary>
		/// Builds one navigation property with its association names, multiplicities, foreign key
		/// flag and the matched pairs of store column names and model property names.
		/// </summary>
		private EntityNavigationProperty BuildEntityNavigationProperty(Entity entity, IRelationDescriptor relation, bool isExternal) {
			var entityNavigationProperty = new EntityNavigationProperty {
				AccessModifier = AccessModifier.Public,
				GetAccessModifier = relation.GetGetAccessModifier(false),
				SetAccessModifier = relation.GetSetAccessModifier(false),
				IsExternal = isExternal,
				PrincipalTableName = relation.GetPrincipalTableName(isExternal),
				DependentTableName = relation.GetDependentTableName(isExternal)
			};

			// Only db-mapped association properties take part. The lists are materialized because
			// Count and ElementAt are called on them repeatedly.
			IEnumerable<IPropertyDescriptor> principalProps = relation.PrincipalAssociationProperties.Where(p => p.IsDBMapped).ToList();
			IEnumerable<IPropertyDescriptor> dependentProps = relation.DependentAssociationProperties.Where(p => p.IsDBMapped).ToList();

			if(isExternal) {
				// inverting for External because: ex: RelocationTask-RelocationComponent IdRelocation => RelocationTask.PK 
				// when entity is RelocationTask and property is RelocationComponent IdRelocation PK should be taken by Principal not by Dependent 
				entityNavigationProperty.PrincipalEntityName = relation.DependentEntityDescriptor.GetClassName();
				entityNavigationProperty.DependentEntityName = relation.PrincipalEntityDescriptor.GetClassName();
				entityNavigationProperty.PrincipalEntitySetName = relation.DependentEntityDescriptor.GetClassSetName();
				entityNavigationProperty.DependentEntitySetName = relation.PrincipalEntityDescriptor.GetClassSetName();
				// Only the dependent end gets a navigation property name on external relations.
				// The association names use the swapped entity names but still the relation's
				// principal navigation name.
				entityNavigationProperty.PrincipalPropertyName = null;
				entityNavigationProperty.DependentPropertyName = relation.GetEntityNavigationPropertyName(isExternal: true);
				entityNavigationProperty.PrincipalMultiplicity = MetaDataService.GetPrincipalMultiplicityForExternal(relation);
				entityNavigationProperty.DependantMultiplicity = MetaDataService.GetDependentMultiplicityForExternal(relation);
				entityNavigationProperty.ModelAssociationName = string.Format(ModelAssociationFormat, entityNavigationProperty.PrincipalEntityName,
					relation.PrincipalNavigationPropertyName, entityNavigationProperty.DependentEntityName);
				entityNavigationProperty.StoreAssociationName = string.Format(StoreAssociationFormat, entityNavigationProperty.PrincipalEntityName,
					relation.PrincipalNavigationPropertyName, entityNavigationProperty.DependentEntityName);

				// The key test inside repeats this outer condition, so within this branch only the
				// multi-relation check decides IsForeignKey.
				if(relation.ExcludeForeignKeyOnEntity && principalProps.Any(p => p.PropertyDBMapDescriptor.IsDbKey) == false) {
					entityNavigationProperty.IsForeignKey =
						principalProps.Any(p => p.PropertyDBMapDescriptor.IsDbKey) == false
						&& MetaDataService.IsMultiRelationFk(relation.PrincipalEntityDescriptor, principalProps) == false;
					if(entityNavigationProperty.IsForeignKey) {
						IEnumerator<IPropertyDescriptor> principalAssociationPropertiesEnum = principalProps.GetEnumerator();
						IEnumerator<IPropertyDescriptor> dependentAssociationPropertiesEnum = dependentProps.GetEnumerator();
						try {
							while(principalAssociationPropertiesEnum.MoveNext() && dependentAssociationPropertiesEnum.MoveNext()) {
								IPropertyDescriptor priAssProp = principalAssociationPropertiesEnum.Current;
								IPropertyDescriptor depAssProp = dependentAssociationPropertiesEnum.Current;
								// After the swap this entity is on the relation's principal side,
								// so the foreign key goes on the property named after the
								// principal association property. Single throws if there is not
								// exactly one match.
								EntityProperty entityProperty = entity.Properties.Single(p => p.Name == priAssProp.PropertyName);

								var foreignKey = new ForeignKeyInfo {
									PrincipalTableName = depAssProp.PropertyDBMapDescriptor.TableName,
									StoreAssociationName = entityNavigationProperty.StoreAssociationName,
									ModelAssociationName = entityNavigationProperty.ModelAssociationName
								};
								entityProperty.ForeignKeyInfos.Add(foreignKey);
							}
						} finally {
							principalAssociationPropertiesEnum.Dispose();
							dependentAssociationPropertiesEnum.Dispose();
						}
					}
				}
			} else {
				entityNavigationProperty.PrincipalEntityName = relation.PrincipalEntityDescriptor.GetClassName();
				entityNavigationProperty.DependentEntityName = relation.DependentEntityDescriptor.GetClassName();
				entityNavigationProperty.PrincipalEntitySetName = relation.PrincipalEntityDescriptor.GetClassSetName();
				entityNavigationProperty.DependentEntitySetName = relation.DependentEntityDescriptor.GetClassSetName();
				entityNavigationProperty.PrincipalPropertyName = relation.GetEntityNavigationPropertyName(isExternal: false);
				entityNavigationProperty.DependentPropertyName = relation.DependentNavigationPropertyName;
				entityNavigationProperty.PrincipalMultiplicity = MetaDataService.GetPrincipalMultiplicityForInternal(relation);
				entityNavigationProperty.DependantMultiplicity = MetaDataService.GetDependentMultiplicityForInternal(relation);
				entityNavigationProperty.ModelAssociationName = string.Format(ModelAssociationFormat, entityNavigationProperty.PrincipalEntityName,
					relation.PrincipalNavigationPropertyName, entityNavigationProperty.DependentEntityName);
				entityNavigationProperty.StoreAssociationName = string.Format(StoreAssociationFormat, entityNavigationProperty.PrincipalEntityName,
					relation.PrincipalNavigationPropertyName, entityNavigationProperty.DependentEntityName);
				// A foreign key only when the relation excludes the FK on the entity, no dependent
				// property is a DB key, and the properties are not a multi-relation FK.
				entityNavigationProperty.IsForeignKey = relation.ExcludeForeignKeyOnEntity
					&& dependentProps.Any(aprop => aprop.PropertyDBMapDescriptor.IsDbKey) == false
					&& MetaDataService.IsMultiRelationFk(relation.DependentEntityDescriptor, dependentProps) == false;
			}


			// A count mismatch is tolerated only when the dependent side has a Variante or
			// RichText property. SingleOrDefault throws if it has more than one. With RichText,
			// variantePosition becomes the principal count. With none, the ArgumentException below
			// is raised.
			bool hasVariante = principalProps.Count() != dependentProps.Count();
			int variantePosition = 0;
			if(hasVariante) {
				IPropertyDescriptor varianteProp = relation.DependentAssociationProperties
					.SingleOrDefault(p => p.PropertyDomainInfo.GEType == FormatTypeEnum.Variante ||
						p.PropertyDomainInfo.GEType == FormatTypeEnum.RichText);
				bool hasVarProp = varianteProp != null;
				if(hasVarProp && varianteProp.PropertyDomainInfo.GEType == FormatTypeEnum.RichText) {
					variantePosition = principalProps.Count();
				}
				hasVariante = !hasVarProp;
			}
            Check.ThrowIf<ArgumentException>(hasVariante, "Principal association properties differs from dependent association properties count");

			// By default one key pair is produced per db-mapped dependent property.
			if(variantePosition == 0) variantePosition = dependentProps.Count();
			// With more than one pair, one side is sorted with key properties first, then by name,
			// and each entry keeps its original index to fetch its partner. For example, principal
			// [Code, Id(key)] and dependent [RefCode, RefId] sort to Id(0→1), Code(1→0) and give
			// pairs (Id, RefId) and (Code, RefCode).
			if(variantePosition > 1) {
				// j is incremented once per element when ToArray runs, so OriginalPosition is
				// 0..n-1.
				int j = 0;
				if(isExternal == false) {
					// keys first, then by name; each entry keeps its original position
					var priProps = principalProps
						.Select(p => new { OriginalPosition = j++, Property = p })
						.OrderBy(p => p.Property.PropertyDBMapDescriptor.IsDbKey == false)
						.ThenBy(p => p.Property.PropertyName)
						.ToArray();
					for(var i = 0; i < variantePosition; ++i) {
						IPropertyDescriptor priAssProp = priProps[i].Property;
						IPropertyDescriptor depAssProp = dependentProps.ElementAt(priProps[i].OriginalPosition);
						entityNavigationProperty.StoreKeys.Add(new Tuple<string, string>(priAssProp.PropertyDBMapDescriptor.FieldName, depAssProp.PropertyDBMapDescriptor.FieldName));
						entityNavigationProperty.ModelKeys.Add(new Tuple<string, string>(priAssProp.PropertyName, depAssProp.PropertyName));
					}
				} else {
					// keys first, then by name; each entry keeps its original position
					var depProps = dependentProps
						.Select(p => new { OriginalPosition = j++, Property = p })
						.OrderBy(p => p.Property.PropertyDBMapDescriptor.IsDbKey == false)
						.ThenBy(p => p.Property.PropertyName)
						.ToArray();
					for(var i = 0; i < variantePosition; ++i) {
						IPropertyDescriptor priAssProp = principalProps.ElementAt(depProps[i].OriginalPosition);
						IPropertyDescriptor depAssProp = depProps[i].Property;
						entityNavigationProperty.StoreKeys.Add(new Tuple<string, string>(priAssProp.PropertyDBMapDescriptor.FieldName, depAssProp.PropertyDBMapDescriptor.FieldName));
						entityNavigationProperty.ModelKeys.Add(new Tuple<string, string>(priAssProp.PropertyName, depAssProp.PropertyName));
					}
				}
			} else {
				// A single pair is taken from the first elements. ElementAt throws
				// ArgumentOutOfRangeException if either list is empty.
				int index = 0;
				IPropertyDescriptor priAssProp = principalProps.ElementAt(index);
				IPropertyDescriptor depAssProp = dependentProps.ElementAt(index);
				entityNavigationProperty.StoreKeys.Add(new Tuple<string, string>(priAssProp.PropertyDBMapDescriptor.FieldName, depAssProp.PropertyDBMapDescriptor.FieldName));
				entityNavigationProperty.ModelKeys.Add(new Tuple<string, string>(priAssProp.PropertyName, depAssProp.PropertyName));
			}

			return entityNavigationProperty;
		}

		/// <summary>
		/// Converts one db-mapped property into an EntityProperty with size facets, column mapping,
		/// access modifiers, key and null flags, and a default value.
		/// </summary>
		private static EntityProperty BuildEntityProperty(IPropertyDescriptor property) {
			var entityProperty = new EntityProperty {
				PropertyType = property.GetPropertyType()
			};

			switch(entityProperty.PropertyType) {
				case PropertyType.Default:
					break;
				// Text columns get no size facet. Otherwise Int32.MaxValue becomes MaxLength -1
				// with FixedLength false, and any other length is copied with FixedLength true.
				case PropertyType.String:
					// a facet nvarchar(..) not allow max with text column type
					if(property.PropertyDBMapDescriptor.DbTypeName != "text") {
						if(property.PropertyDomainInfo.MaxLength != Int32.MaxValue) {
							entityProperty.MaxLength = property.PropertyDomainInfo.MaxLength;
							entityProperty.FixedLength = true;
						} else {
							entityProperty.MaxLength = -1;
							entityProperty.FixedLength = false;
						}
					}
					break;
				// Same length mapping as String, without the text-column exception.
				case PropertyType.Binary:
					if(property.PropertyDomainInfo.MaxLength != Int32.MaxValue) {
						entityProperty.MaxLength = property.PropertyDomainInfo.MaxLength;
						entityProperty.FixedLength = true;
					} else {
						entityProperty.MaxLength = -1;
						entityProperty.FixedLength = false;
					}
					break;
				default:
					// Any other PropertyType value throws ArgumentOutOfRangeException.
					throw new ArgumentOutOfRangeException("property", entityProperty.PropertyType, "The PropertyType of property " + property.PropertyName + " is invalid");
			}

			entityProperty.TableName = property.PropertyDBMapDescriptor.TableName;
			entityProperty.FieldName = property.PropertyDBMapDescriptor.FieldName;
			entityProperty.Name = property.PropertyName;
			if(property.IsConcurrencyValue) {
				entityProperty.ConcurrencyMode = EdmxGenerator.ConcurrencyModeEnum.Fixed;
			}
			entityProperty.Type = property.GetEntityPropertyType();
			entityProperty.StoreType = property.GetStoreFieldType();
			entityProperty.AccessModifier = AccessModifier.Public;
			entityProperty.GetAccessModifier = property.GetModifier.ToAccessModifier();
			entityProperty.SetAccessModifier = property.SetModifier.ToAccessModifier();
			// A property is a key if either the descriptor or its DB map says so.
			if(property.IsKey) entityProperty.IsDbKey = true;
			else entityProperty.IsDbKey = property.PropertyDBMapDescriptor.IsDbKey;

			entityProperty.AllowNulls = !(property.Mandatory);
			// Keys never allow DB nulls, even when the column allows them.
			entityProperty.AllowDbNulls = property.PropertyDBMapDescriptor.AllowDBNull && entityProperty.IsDbKey == false;
			entityProperty.StoreGeneratedPattern = property.GetStoreGeneratedPattern();
			// A DateTime default has its single and double quotes stripped, is parsed with
			// DateTime.TryParse and is rewritten with the fixed pattern. If parsing fails,
			// DefaultValue stays unset. Any other default is copied unchanged.
			if(string.IsNullOrEmpty(property.DefaultValue) == false && entityProperty.Type == typeof(DateTime).FullName) {
				string cleanDate = property.DefaultValue.Replace("'", "").Replace("\"", "");
				DateTime tmpDateTime;
				if(DateTime.TryParse(cleanDate, out tmpDateTime)) {
					entityProperty.DefaultValue = tmpDateTime.ToString("yyyy-MM-dd HH:mm:ss.fffZ");
				}
			} else {
				entityProperty.DefaultValue = property.DefaultValue;
			}
			return entityProperty;
		}
	}
}
