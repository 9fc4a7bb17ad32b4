/*
 * Builds an in-memory model of a server-side C# compilation unit for each entity descriptor that
 * the marker does not yet report as marked. Generate yields the units one at a time.
 * CreateCompilationUnit assembles the entity class, its set class, an optional key class, a
 * validations class and nested constant classes, using static builders that turn metadata
 * descriptors into property and method models. Those models are then reshaped by name as relations
 * are processed. BuildProperty depends on GetAttributeType setting two static properties
 * immediately before it reads them, and GetSottotipoAttributiEstesi queries the database of the
 * current server session while the code is being generated.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Data.Common;
using System.Data.SqlTypes;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    /// <summary>
    /// Holds the marker, the root entity descriptor and the file-system layout shared by every
    /// compilation unit that one instance yields.
    /// </summary>
    public sealed class EntityCompilationUnitGenerator : ICompilationUnitGenerator
    {
        /// <summary>
        /// Read by Generate to skip entities and written at the very end of CreateCompilationUnit,
        /// so the two calls together decide which entities are still pending.
        /// </summary>
        private readonly IMarker<IEntityDescriptor> _marker;
        /// <summary>
        /// Used only as the source of GetAllEntities; each unit is built from one of the
        /// descriptors that call returns, not from this field itself.
        /// </summary>
        private readonly IEntityDescriptor _entityDescriptor;
        /// <summary>
        /// Used only to compute the generated file name for ProjectType.Server.
        /// </summary>
        private readonly IFileSystemStructure _fileSystemStructure;

        /// <summary>
        /// Stores the three collaborators as given, with no null checks; a null argument fails only
        /// later, when Generate or CreateCompilationUnit first dereferences it.
        /// </summary>
        public EntityCompilationUnitGenerator(IMarker<IEntityDescriptor> marker, IEntityDescriptor entityDescriptor, IFileSystemStructure fileSystemStructure)
        {
            _marker = marker;
            _entityDescriptor = entityDescriptor;
            _fileSystemStructure = fileSystemStructure;
        }

        /// <summary>
        /// Lazy iterator: no entity is filtered or built until the caller enumerates, and
        /// enumerating twice repeats the work for every descriptor the marker still does not report
        /// as marked.
        /// </summary>
        public IEnumerable<CompilationUnit> Generate()
        {
            // Because the PLINQ query has no AsOrdered, the yielded units may come out in a
            // different order from GetAllEntities, while each CreateCompilationUnit call still
            // runs in the iterator body.
            var entDescriptors = _entityDescriptor.GetAllEntities().Where(IsNotYetGenerated).AsParallel();
            foreach (IEntityDescriptor entDescriptor in entDescriptors)
                yield return CreateCompilationUnit(entDescriptor);
        }

        /// <summary>
        /// Builds one unit in a fixed order: primitive properties, CurrentKey, internal, child and
        /// external relations, feature members, constructor defaults, key class, equality members,
        /// set class, Informations and DatabaseInformations constants, validations and
        /// access-modifier normalization. Later steps find properties by name, so reordering them
        /// changes what gets reshaped.
        /// </summary>
        private CompilationUnit CreateCompilationUnit(IEntityDescriptor entityDescriptor)
        {
            // Checked only in debug builds; in release a null descriptor fails at the first member
            // access below.
            Debug.Assert(entityDescriptor != null);

            // Collects one OverrideInfo per distinct parent class found among child relations; it
            // later chooses the type of the set's single-entity constructor and is handed to
            // AttachEntityMethod.
            var extendedOverloadsInfo = new List<OverrideInfo>();
            // Decides whether CurrentKey, CreateKey, the key class and key-based equality are
            // emitted; derived entities get none of the first three.
            bool hasParentEntity = entityDescriptor.HasBaseClass();

            var compilationUnit = new CompilationUnit
            {
                FileName = entityDescriptor.GetCompilationUnitName(_fileSystemStructure, ProjectType.Server),
                Namespace = entityDescriptor.GetNamespace()
            };

            // Each configured server using is copied as is; typed external relations may append
            // further namespaces later.
            foreach (var usingElement in ApplicationOptions.Component.EntitySettings.ServerUsings)
                compilationUnit.Usings.Add(usingElement.Name);

            // Returns an AutomatedClassInfo for Automated embedded entities and a plain ClassInfo
            // otherwise; the settings below apply to both.
            var entityClass = this.CreateEmptyEntityClass(entityDescriptor);
            entityClass.AccessModifier = ApplicationOptions.Component.EntitySettings.AccessModifier;
            entityClass.BaseClass = entityDescriptor.GetBaseClassAsString();
            entityClass.IsPartial = ApplicationOptions.Component.EntitySettings.IsPartial;

            // A base entity in a table-per-type hierarchy with derived entities is generated as
            // abstract; any other hierarchy type or a leaf entity stays concrete.
            if (entityDescriptor.DerivedEntities.Any() && entityDescriptor.HierarchyType == HierarchyType.Table)
            {
                entityClass.IsAbstract = true;
            }

            // Static constructor kept in a variable because the TypeDescriptor registration for
            // the validations class is appended to it near the end.
            var staticEntityCtor = entityClass.AddCtorInfo(new ConstructorInfo
                                                               {
                                                                   IsStatic = true
                                                               });
            // Instance constructor whose Defaults list is filled later, first by internal
            // relations and then by descriptor default values, in that order.
            var ctor = entityClass.AddCtorInfo(new EntityConstructorInfo
                                                   {
                                                       AccessModifier = AccessModifier.Public
                                                   });

            entityClass.Name = entityDescriptor.GetClassName();
            // Attribute strings are emitted verbatim between brackets, so they carry no namespace
            // checking here.
            entityClass.Attributes.Add("DataContract(IsReference = true)");

            // The guard tests the descriptor's own Properties, but the loop takes its list from
            // MetaDataService.GetProperties; with no descriptor properties nothing is added even
            // if the service would return some.
            if (entityDescriptor.Properties.Any())
            {
                foreach (var property in MetaDataService.GetProperties(entityDescriptor))
                {
                    entityClass.AddProperty(BuildProperty(property));
                }
            }

            // Only root entities get a typed CurrentKey; derived classes rely on the one their
            // base class declares.
            if(!hasParentEntity)
            {
                entityClass.AddProperty(BuildEntityCurrentKeyProperty(entityDescriptor));
            }

            // An internal relation is skipped when its principal navigation name already exists on
            // the class, so the first relation with a given name wins and duplicate members are
            // never emitted.
            foreach (var rel in MetaDataService.GetInternalRelationsForEntity(entityDescriptor)
                .Where(rel => entityClass.Properties.All(np => np.Name != rel.PrincipalNavigationPropertyName)))
            {
                // Navigation key defaults are built only when no principal association property is
                // a key; a relation whose columns include the entity key gets no
                // NavigationPropertyKeyDefaults.
                bool addNavigationPropertiesDefaults = !rel.PrincipalAssociationProperties.Any(p => p.IsKey);
                NavigationProperty internalNavigationProperty = BuildNavigationProperty(entityClass, rel, false, addNavigationPropertiesDefaults);
                entityClass.AddProperty(internalNavigationProperty);
                // When the navigation property is typed as the dependent's set class (the fake
                // variants), the constructor gets a default so that property is initialized on
                // construction.
                if (internalNavigationProperty.Type == rel.DependentEntityDescriptor.GetClassSetName())
                    ctor.Defaults.Add(new InternalPropertyDefault(internalNavigationProperty));
            }

            // Child relations are those where this entity is the dependent; each adds a navigation
            // property toward the parent and records constructor overload data for the set class.
            foreach (var rel in MetaDataService.GetChildInternalRelationsForEntity(entityDescriptor)
                .Where(rel => entityClass.Properties.All(np => np.Name != rel.DependentNavigationPropertyName)))
            {
                var property = BuildChildNavigationProperty(rel);
                entityClass.AddProperty(property);

                // OverrideInfo pairs each principal association property name with the dependent
                // one by index; for example, parent Id paired with child ParentId becomes one
                // PrimitivePropertyDefault.
                OverrideInfo oInfo = new OverrideInfo();
                oInfo.ConstructorOverloadType = rel.PrincipalEntityDescriptor.GetClassName();
                oInfo.ParentPropertyName = rel.DependentNavigationPropertyName;
                // The pairing is positional, so both association lists must have the same length
                // and the same column order.
                Debug.Assert(rel.DependentAssociationProperties.Count == rel.PrincipalAssociationProperties.Count);
                for (int i = 0; i < rel.DependentAssociationProperties.Count; i++)
                {
                    oInfo.ConstructorPropSettings.Add(new PrimitivePropertyDefault(rel.PrincipalAssociationProperties[i].PropertyName, rel.DependentAssociationProperties[i].PropertyName));
                }

                // When the relation asks to keep the foreign key on the entity, the scalar columns
                // stay public and are only flagged; otherwise they are replaced by
                // ForeignKeyProperty instances below.
                if (this.ForeignKeyMustBePublic(rel, rel.DependentEntityDescriptor, rel.DependentAssociationProperties))
                {
                    // Flagging is skipped entirely if any dependent column is a database key, so
                    // key columns are never marked as foreign keys here.
                    if (rel.DependentAssociationProperties.Any(p => p.PropertyDBMapDescriptor.IsDbKey) == false)
                    {
                        foreach (var dependentAssProperty in rel.DependentAssociationProperties)
                        {
                            // SingleOrDefault throws if two EntityProperty items share a name, so
                            // property names on the class must be unique at this point.
                            var prop = entityClass.Properties.OfType<EntityProperty>().SingleOrDefault(p => p.Name == dependentAssProperty.PropertyName);

                            if (prop != null)
                            {
                                prop.IsForeignKey = true;

                                if (!prop.IsKey)
                                {
                                    prop.InformationsPropertyName = prop.PropName;
                                }
                            }
                        }
                    }
                }
                else
                {
                    // Both enumerators advance together and the loop stops at the shorter list,
                    // unlike the indexed loop above, which needs equal lengths.
                    using (var primaryEnumerator = rel.DependentAssociationProperties.GetEnumerator())
                    using (var foreignEnumerator = rel.PrincipalAssociationProperties.GetEnumerator())
                    {
                        while (primaryEnumerator.MoveNext() && foreignEnumerator.MoveNext())
                        {
                            var dependentAssProperty = primaryEnumerator.Current;
                            var principalAssProperty = foreignEnumerator.Current;

                            var prop = entityClass.Properties.OfType<EntityProperty>().SingleOrDefault(p => p.Name == dependentAssProperty.PropertyName);
                            if (prop != null)
                            {
                                // A key column that is also a foreign key becomes internal with a
                                // private setter, hiding it behind the navigation property.
                                if (prop.IsKey)
                                {
                                    prop.AccessModifier = AccessModifier.Internal;
                                    prop.SetAccessModifier = AccessModifier.Private;
                                }

                                if (!prop.IsKey)
                                {
                                    prop.InformationsPropertyName = prop.PropName;
                                }

                                // The clone carries over the EntityProperty state, then gains
                                // parent navigation data; the original is removed so that only one
                                // member with this name remains.
                                var fk = ObjectCloner.CloneObject<ForeignKeyProperty, EntityProperty>(prop);
                                // The principal column is passed as the parent, so a nullable
                                // principal with a non-nullable dependent yields
                                // TypeMismatch.ParentNullable.
                                fk.TypeMismatch = GetMismatchTypeEnum(principalAssProperty, dependentAssProperty);
                                fk.ParentNavigationPropertyName = rel.DependentNavigationPropertyName;
                                fk.ParentPropertyName = principalAssProperty.PropertyName;
                                // The parent property type is taken from the dependent column, not
                                // the principal one, so it matches the foreign key property's own
                                // type.
                                fk.ParentPropertyType = dependentAssProperty.GetSystemPropertyType();
                                entityClass.RemoveProperty(prop);
                                entityClass.AddProperty(fk);
                            }
                        }
                    }
                }

                // Only the first OverrideInfo per parent class is kept; two child relations to the
                // same parent class produce one entry and therefore one constructor type.
                if (extendedOverloadsInfo.All(eso => eso.ConstructorOverloadType != oInfo.ConstructorOverloadType))
                    extendedOverloadsInfo.Add(oInfo);
            }

            // External relations are those where this entity holds the principal association
            // columns; as with internal relations, an existing member with the navigation name
            // causes the relation to be skipped.
            foreach (var rel in MetaDataService.GetExternalRelationsForEntity(entityDescriptor)
                .Where(rel => entityClass.Properties.All(np => np.Name != rel.PrincipalNavigationPropertyName)))
            {
                // Defaults are on unless the foreign key columns stay public below, in which case
                // the navigation property gets no key defaults and the columns are edited
                // directly.
                var addNavigationPropertiesDefaults = true;

                if (this.ForeignKeyMustBePublic(rel, rel.PrincipalEntityDescriptor, rel.PrincipalAssociationProperties))
                {
                    if (rel.PrincipalAssociationProperties.Any(p => p.PropertyDBMapDescriptor.IsDbKey) == false)
                    {
                        foreach (var principalAssProperty in rel.PrincipalAssociationProperties)
                        {
                            var prop = entityClass.Properties.OfType<EntityProperty>().SingleOrDefault(p => p.Name == principalAssProperty.PropertyName);
                            if (prop != null)
                            {
                                prop.IsForeignKey = true;
                                prop.InformationsPropertyName = prop.PropName;
                            }
                        }

                        addNavigationPropertiesDefaults = false;
                    }
                }
                else
                {
                    // Hidden-FK case: each matching non-key column that is not a range value
                    // becomes internal with a private setter, so callers go through the navigation
                    // property instead.
                    foreach (var principalAssProperty in rel.PrincipalAssociationProperties)
                    {
                        var prop = entityClass.Properties.OfType<EntityProperty>().SingleOrDefault(p => p.Name == principalAssProperty.PropertyName);
                        //C'è il caso delle multi fk (ex : idea -> localstruct -> localstruct)
                        //in questo caso mi riconverto dalla prima fk alla seconda così nn devo dichiarare le prop di cui ho bisogno
                        //es Localstruct2
                        if (prop == null)
                            continue;

                        if (!principalAssProperty.IsRangeValue && !prop.IsKey)
                        {
                            prop.AccessModifier = AccessModifier.Internal;
                            prop.GetAccessModifier = AccessModifier.Internal;
                            prop.SetAccessModifier = AccessModifier.Private;

                        }

                        // Non-key columns switch their Informations constant name to PropName;
                        // keys keep the name they already have.
                        if (!prop.IsKey)
                        prop.InformationsPropertyName = prop.PropName;
                    }
                }

                // The navigation property must be added before BuildLoadExternalMethod runs,
                // because that method finds it by name on the class.
                var property = BuildNavigationProperty(entityClass, rel, true, addNavigationPropertiesDefaults);
                entityClass.AddProperty(property);
                // Typed relations reference the dependent's key type, so its namespace is added
                // once to the usings.
                if (rel.IsTyped)
                {
                    string ns = rel.DependentEntityDescriptor.GetNamespace();
                    if (!compilationUnit.Usings.Contains(ns))
                        compilationUnit.Usings.Add(ns);
                }

                //mark as obsolete fks removed in the previous step
                foreach (var entityProperty in property.NavigationPropertyKeyDefaults.Select(propertyKeyDefault => entityClass.Properties.OfType<EntityProperty>().SingleOrDefault(p => p.Name == propertyKeyDefault.FieldName && !p.IsKey)))
                {
                    // Lookups miss for key columns and for names not present on the class; both
                    // are skipped.
                    if (entityProperty == null)
                        continue;
                    entityProperty.AccessModifier = AccessModifier.Internal;
                    entityProperty.GetAccessModifier = AccessModifier.Internal;
                    entityProperty.SetAccessModifier = AccessModifier.Private;
                    // If a hidden column was already obsolete, the navigation property's own
                    // obsolete marking is turned off.
                    if (entityProperty.IsObsolete)
                        property.DisableObsolete = true;
                }

                // Adds SetExternal_<name>_FromKey, which loads the related entity by key through
                // LoadExternal.
                entityClass.AddMethodInfo(this.BuildLoadExternalMethod(rel, entityClass));
            }

            // Each feature helper uses Single on InternalRelations, so the descriptor must have
            // exactly one relation to the matching dependent entity, or generation throws.
            if (entityDescriptor.IsStatoAttualeSupported)
                this.AddStatoAttualeStuff(entityDescriptor, entityClass);

            if (entityDescriptor.IsAttributiEstesiSupported)
                this.AddAttributiEstesiStuff(entityDescriptor, entityClass);

            if (entityDescriptor.IsDMSSupported)
                this.AddDMSStuff(entityDescriptor, entityClass);

            // Every descriptor property with a non-empty DefaultValue becomes a constructor
            // default, except byte[] properties, which are skipped.
            foreach (var prop in entityDescriptor.Properties.Where(p=> !String.IsNullOrEmpty(p.DefaultValue) && p.GetSystemPropertyType() != typeof(byte[]).FullName))
            {
                 ctor.Defaults.Add(BuildPrimitivePropertyDefault(prop));
            }

            // Built for every entity but emitted only for root entities, either nested inside the
            // entity class or as a top-level class.
            var keyClass = new CollectionClassInfo();
            keyClass.AccessModifier = AccessModifier.Public;
            keyClass.Attributes.Add("DataContract(IsReference = true)");
            keyClass.BaseClass = entityDescriptor.GetClassKeyBaseClassAsString();
            keyClass.IsPartial = true;
            // GetEntityKeyName(false) may return a dotted name; the nested case below strips it
            // down to the part after the first dot.
            keyClass.Name = entityDescriptor.GetEntityKeyName(false);

            //BASE CTOR
            var baseKeyCtor = new ConstructorInfo();
            // Parameterless constructor for an empty key.
            baseKeyCtor.AccessModifier = AccessModifier.Public;
            keyClass.AddCtorInfo(baseKeyCtor);

            //SOME OVERLOADS
            //self
            var selfCtorParameter = new Parameter();
            // Constructor that hands the owning entity to the base key class; CreateKey(IEntity)
            // below calls it.
            selfCtorParameter.Name = "currentEntity";
            selfCtorParameter.Type = entityClass.Name;
            var selfCtor = new ConstructorInfo();
            selfCtor.AccessModifier = AccessModifier.Public;
            selfCtor.Parameters.Add(selfCtorParameter);
            selfCtor.IsBaseConstructorCalled = true;
            selfCtor.PassToBaseConstructor.Add(selfCtorParameter);
            keyClass.AddCtorInfo(selfCtor);

            // Snapshot of key columns taken after all relation rewrites, so keys turned into
            // ForeignKeyProperty still count if that type derives from EntityProperty.
            var keyEntityClassProperties = entityClass.Properties.OfType<EntityProperty>().Where(p => p.IsKey).ToArray();
            //PROPS
            foreach(var prop in keyEntityClassProperties)
            {
                // Each key column becomes a key-class property that reads and writes through the
                // owning entity when one is set.
                keyClass.AddProperty(BuildKeyProperty(prop, entityClass));
            }

            // The override is emitted only when some property implements ICanRemoveProperty, for
            // example the internal single navigation properties that carry a Removed member.
            if (entityClass.Properties.OfType<ICanRemoveProperty>().Any())
            {
                var getRemovableEntitiesMethod = new InstructionMethodInfo<CodeLine>
                {
                    AccessModifier = AccessModifier.Protected,
                    IsOverride = true,
                    ReturnType = String.Format("IEnumerable<{0}>", typeof (IEntity).Name),
                    Name = "GetRemovableEntities"
                };

                foreach (var iCanRemoveProperty in entityClass.Properties.OfType<ICanRemoveProperty>())
                {
                    // One yield line per removable property; two such properties give a method
                    // body of two yield return statements.
                    getRemovableEntitiesMethod.AddInstructionToMethodBody(new CodeLine(String.Format("yield return {0};",iCanRemoveProperty.RemovedProperty.Name)));
                }

                entityClass.AddMethodInfo(getRemovableEntitiesMethod);
            }

            // Parameterless CreateKey returns an empty key instance of the key class.
            var createKey = new MethodInfo
                {
                    AccessModifier = AccessModifier.Public,
                    IsOverride = true,
                    ReturnType = typeof(IEntityKey).Name,
                    Name = "CreateKey",
                    MethodBody = String.Format("return new {0}()", keyClass.Name)
                };
            // Overload that casts the IEntity argument to the entity class and builds a fully
            // populated key from it.
            var createCompleteKey = new MethodInfo
            {
                AccessModifier = AccessModifier.Public,
                IsOverride = true,
                ReturnType = typeof (IEntityKey).Name,
                Name = "CreateKey",
                MethodBody = String.Format("return new {0}(({1})currentEntity)", keyClass.Name, entityClass.Name)
            };
            createCompleteKey.Parameters.Add(new Parameter { Name = "currentEntity", Type = typeof(IEntity).Name, IsRef = false });

            // EQ AND NEQ : presenza di chiavi
            if (keyEntityClassProperties.Any())
            {
                // Equality and hash code are computed from the key columns; a derived entity
                // without its own keys delegates to its parent instead, and an entity matching
                // neither branch gets no equality members.
                entityClass.AddMethodInfo (new EqualsEntityMethodInfo(keyEntityClassProperties));
                entityClass.AddMethodInfo(new GetEntityHashCodeMethod(keyEntityClassProperties));
                entityClass.AddMethodInfo(new EqOperatorMethod(entityClass.Name));
                entityClass.AddMethodInfo(new NeqOperatorMethod(entityClass.Name));
            }
            else if (hasParentEntity)
            {
                entityClass.AddMethodInfo(new DelegateParentEqualsMethod());
                entityClass.AddMethodInfo(new DelegateParentGetHashCodeMethod());
                entityClass.AddMethodInfo(new EqOperatorMethod(entityClass.Name));
                entityClass.AddMethodInfo(new NeqOperatorMethod(entityClass.Name));
            }

            // CreateKey is emitted only on root entities because derived entities inherit it.
            if (!hasParentEntity)
            {
                entityClass.AddMethodInfo(createKey);
                entityClass.AddMethodInfo(createCompleteKey);
            }

            if (!hasParentEntity)
            {
                // A nested key class drops its prefix, for example Order.OrderKey becomes
                // OrderKey, since it is declared inside the entity class.
                if (entityDescriptor.IsClassKeyNested())
                {
                    keyClass.Name = keyClass.Name.Substring(keyClass.Name.IndexOf('.') + 1);
                    entityClass.AddNestedClass(keyClass);
                }
            }

            // ENTITY SET
            var entityClassSet = new ClassInfo();

            // Shared by the list constructor, which forwards a List of the entity type to the base
            // set class.
            var collectionConstructorParameter = new Parameter { Type = String.Format("List<{0}>", entityClass.Name), Name = "list" };
            var emtpyListCtor = new ConstructorInfo { AccessModifier = AccessModifier.Public };

            // When a row-number property name is configured, every set constructor built below
            // gets the same SetRowNumberPropertyName call.
            var propName = entityDescriptor.GetRowNumberPropertyName();
            if (!string.IsNullOrEmpty(propName))
            {
                emtpyListCtor.CtorInstructions.Add(
                    String.Format("SetRowNumberPropertyName(\"{0}\");", propName));
            }

            entityClassSet.AddCtorInfo(emtpyListCtor);

            var collectionCtor = new ConstructorInfo
            {
                AccessModifier = AccessModifier.Public
            };
            collectionCtor.Parameters.Add(collectionConstructorParameter);
            collectionCtor.IsBaseConstructorCalled = true;
            collectionCtor.PassToBaseConstructor.Add(collectionConstructorParameter);

            if (!string.IsNullOrEmpty(propName))
            {
                collectionCtor.CtorInstructions.Add(
                    String.Format("SetRowNumberPropertyName(\"{0}\");", propName));
            }

            entityClassSet.AddCtorInfo(collectionCtor);

            // With exactly one parent type the single-entity constructor takes that type; with
            // several it falls back to BaseEntity.
            if (extendedOverloadsInfo.Any())
            {
                var singleElementCollectionConstructorParameter = new Parameter();
                singleElementCollectionConstructorParameter.Name = "entity";

                if (extendedOverloadsInfo.Count == 1)
                {
                    singleElementCollectionConstructorParameter.Type = extendedOverloadsInfo.Single().ConstructorOverloadType;
                }
                else
                {
                    singleElementCollectionConstructorParameter.Type = typeof (BaseEntity).Name;
                }

                var singleElementCollectionCtor = new ConstructorInfo
                {
                    AccessModifier = AccessModifier.Public
                };
                singleElementCollectionCtor.Parameters.Add(singleElementCollectionConstructorParameter);
                singleElementCollectionCtor.IsBaseConstructorCalled = true;
                singleElementCollectionCtor.PassToBaseConstructor.Add(singleElementCollectionConstructorParameter);

                if (!string.IsNullOrEmpty(propName))
                {
                    singleElementCollectionCtor.CtorInstructions.Add(
                        String.Format("SetRowNumberPropertyName(\"{0}\");", propName));
                }

                entityClassSet.AddCtorInfo(singleElementCollectionCtor);
            }

            // Ensures a BaseEntity constructor exists: with no overloads one is added here; with
            // one overload of type Order both an Order and a BaseEntity constructor exist; with
            // two or more, the one added above already takes BaseEntity, so this block is skipped.
            if (entityClassSet.ConstructorInfos.All(ci => ci.Parameters.All(p => p.Type != typeof (BaseEntity).Name)))
            {
                var extendedCollectionCtor = new ConstructorInfo
                    {
                        AccessModifier = AccessModifier.Public
                    };

                var singleElementCollectionConstructorParameter = new Parameter { Name = "entity", Type = typeof(BaseEntity).Name };
                extendedCollectionCtor.Parameters.Add(singleElementCollectionConstructorParameter);
                extendedCollectionCtor.IsBaseConstructorCalled = true;
                extendedCollectionCtor.PassToBaseConstructor.Add(singleElementCollectionConstructorParameter);

                if (!string.IsNullOrEmpty(propName))
                {
                    extendedCollectionCtor.CtorInstructions.Add(
                        String.Format("SetRowNumberPropertyName(\"{0}\");", propName));
                }

                entityClassSet.AddCtorInfo(extendedCollectionCtor);
            }

            entityClassSet.AccessModifier = AccessModifier.Public;
            entityClassSet.Attributes.Add("DataContract");
            entityClassSet.BaseClass = entityDescriptor.GetClassSetBaseClassAsString();
            entityClassSet.IsPartial = true;
            entityClassSet.Name = entityDescriptor.GetClassSetName();

            // AttachEntityMethod gets the same overload list, so its logic matches the
            // constructors built above.
            entityClassSet.AddMethodInfo(new AttachEntityMethod(extendedOverloadsInfo)
                                             {
                                                 NameItem = entityDescriptor.GetClassName()
                                             });

            // ADD CLASSES
            compilationUnit.AddClass(entityClass);
            // Classes are added in this order: entity, set, key class when top-level, and the
            // validations class last.
            compilationUnit.AddClass(entityClassSet);

            if (!hasParentEntity)
            {
                if (!entityDescriptor.IsClassKeyNested())
                {
                    compilationUnit.AddClass(keyClass);
                }
            }

            // IsNew is set for derived entities so this nested static class hides the base class's
            // Informations class.
            var informationsClass = new ClassInfo {IsStatic = true, AccessModifier = AccessModifier.Public, IsPartial = true, Name = "Informations", IsNew = entityDescriptor.HasBaseClass()};
            informationsClass.AddField(new FieldAssignmentInfo {AccessModifier = AccessModifier.Public, IsConst = true, Name = "EntityName", Value = entityClass.Name.Quote(), Type = typeof (string).Name});
            informationsClass.AddField(new FieldAssignmentInfo {AccessModifier = AccessModifier.Public, IsConst = true, Name = "EntitySetName", Value = entityClassSet.Name.Quote(), Type = typeof (string).Name});

            // One string constant per property except CurrentKey and custom get/set members; the
            // constant name is InformationsPropertyName when available, and the value is always
            // the real property name that BuildLoadExternalMethod and the DMS getters refer to.
            foreach (var propertyBase in entityClass.Properties.Where(p => !String.Equals("CurrentKey", p.Name) && !(p is CustomGetSetProperty)))
            {
                string fieldName = propertyBase.Name;
                var pm = propertyBase as IPartialMethodAware;
                if (pm != null)
                {
                    fieldName = pm.InformationsPropertyName;
                }
                informationsClass.AddField(new FieldAssignmentInfo {AccessModifier = AccessModifier.Public, IsConst = true, Name = fieldName, Value = propertyBase.Name.Quote(), Type = typeof (string).Name});
            }
            entityClass.AddNestedClass(informationsClass);

            // DatabaseInformations is emitted only when at least one property is database-mapped;
            // otherwise the entity class has no such nested class.
            var dbProp = entityDescriptor.Properties.FirstOrDefault(d => d.IsDBMapped);
            if (dbProp != null)
            {
                var databaseInformationsClass = new ClassInfo {IsStatic = true, AccessModifier = AccessModifier.Public, IsPartial = true, Name = "DatabaseInformations", IsNew = entityDescriptor.HasBaseClass() };
                // Generic embedded entities get no TableName; for all others the table name comes
                // from the first mapped property.
                if (entityDescriptor.EmbeddedEntityType != EmbeddedEntityTypeEnum.Generic)
                {
                    databaseInformationsClass.AddField(new FieldAssignmentInfo { AccessModifier = AccessModifier.Public, IsConst = true, Name = "TableName", Value = entityDescriptor.Properties.Where(d => d.IsDBMapped).First().PropertyDBMapDescriptor.TableName.Quote(), Type = typeof(string).Name });
                }

                foreach (var descriptor in entityDescriptor.Properties.Where(d => d.IsDBMapped))
                {
                    string fieldName = descriptor.PropertyName;
                    // The constant name falls back to the property name unless the descriptor also
                    // implements IPartialMethodAware.
                    var pm = descriptor as IPartialMethodAware;
                    if (pm != null)
                    {
                        fieldName = pm.InformationsPropertyName;
                    }

                    databaseInformationsClass.AddField(new FieldAssignmentInfo { AccessModifier = AccessModifier.Public, IsConst = true, Name = fieldName, Value = descriptor.PropertyDBMapDescriptor.FieldName.Quote(), Type = typeof(string).Name });
                }
                entityClass.AddNestedClass(databaseInformationsClass);
            }

            // Deserialization level constants are nested inside Informations, not directly in the
            // entity class.
            if (entityDescriptor.AvailableDeserializationLevels.Any())
            {
                var deserializationLeveles = new ClassInfo
                                                 {
                                                     IsStatic = true,
                                                     AccessModifier = AccessModifier.Public,
                                                     IsPartial = true,
                                                     Name = "DeserializationLeveles",
                                                 };

                foreach (var availableDeserializationLevel in entityDescriptor.AvailableDeserializationLevels)
                {
                    deserializationLeveles.AddField(new FieldAssignmentInfo
                                                        {
                                                            AccessModifier = AccessModifier.Public, 
                                                            IsConst = true, 
                                                            Name = availableDeserializationLevel.DeserializationName,
                                                            Value = availableDeserializationLevel.DeserializationLevel.Quote(),
                                                            Type = typeof (string).Name
                                                        });
                }

                informationsClass.AddNestedClass(deserializationLeveles);
            }

            // The validations class is named after the entity with the _Validations suffix and is
            // linked both by MetadataTypeAttribute and by the runtime registration below.
            var validationClass = new ClassInfo
            {
                IsPartial = true,
                AccessModifier = AccessModifier.Public,
                Name = String.Format("{0}_Validations", entityClass.Name),
            };
            entityClass.Attributes.Add(string.Format("MetadataTypeAttribute(typeof({0}))", validationClass.Name));
            compilationUnit.AddClass(validationClass);

            // Registering AssociatedMetadataTypeTypeDescriptionProvider in the static constructor
            // makes TypeDescriptor-based consumers see the attributes declared on the validations
            // class as if they were on the entity.
            var ctorInstruction = string.Format("TypeDescriptor.AddProviderTransparent(new {0}(typeof({1}), typeof({2})), typeof({1}));",
                                                typeof(AssociatedMetadataTypeTypeDescriptionProvider).Name, entityClass.Name, validationClass.Name);
            staticEntityCtor.CtorInstructions.Add(ctorInstruction);

            //set correct accessmodifiers for properties
            foreach (var c in compilationUnit.Classes)
            {
                // C# allows an accessor modifier only on one accessor and only when it is more
                // restrictive than the property's own modifier; when both accessor modifiers
                // compare greater than the property's, the property takes the lesser of the two.
                foreach (var p in c.Properties.Where(p => p.GetAccessModifier > p.AccessModifier && p.SetAccessModifier > p.AccessModifier))
                {
                    AccessModifier accessModifier = p.SetAccessModifier > p.GetAccessModifier ? p.GetAccessModifier : p.SetAccessModifier;
                    p.AccessModifier = accessModifier;
                }
            }
            
            // Marking happens last, so an exception anywhere above leaves the entity unmarked and
            // Generate would offer it again.
            _marker.Mark(entityDescriptor);

            return compilationUnit;
        }

        /// <summary>
        /// Emits explicit IWithStatoAttuale members, whose names are Interface.Member with
        /// AccessModifier.None, plus a change event and two InitializeStatoAttuale overloads; the
        /// StatoAttualeCO relation must have a single-column principal key.
        /// </summary>
        private void AddStatoAttualeStuff(IEntityDescriptor entityDescriptor, ClassInfo entityClass)
        {
            var relationName = entityDescriptor.InternalRelations.Single(r => string.Equals("StatoAttualeCO", r.DependentEntityDescriptor.EntityName)).PrincipalNavigationPropertyName;

            var customGetSetProperty = new CustomGetSetProperty();
            customGetSetProperty.Name = typeof(IWithStatoAttuale).Name + ".Stato";
            customGetSetProperty.Type = typeof(IStatoAttualeInfo).Name;
            customGetSetProperty.IsReadOnly = true;
            customGetSetProperty.GetStatements.Add(String.Format("return {0};", relationName));
            customGetSetProperty.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty);

            var keyProperty = entityDescriptor.InternalRelations.Single(r => string.Equals("StatoAttualeCO", r.DependentEntityDescriptor.EntityName)).PrincipalAssociationProperties.Single().PropertyName;

            var customGetSetProperty2 = new CustomGetSetProperty();
            customGetSetProperty2.Name = typeof(IWithStatoAttuale).Name + ".Guid";
            customGetSetProperty2.Type = typeof(Guid).Name;
            customGetSetProperty2.IsReadOnly = true;
            customGetSetProperty2.GetStatements.Add(String.Format("return {0};", keyProperty));
            customGetSetProperty2.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty2);

            var eventInfo = new EventInfo();
            eventInfo.AccessModifier = AccessModifier.Public;
            eventInfo.Name = "OnStatoAttualePropertyChanged";
            eventInfo.Type = "EventHandler<StatoAttualeEventArgs>";

            entityClass.AddEvent(eventInfo);

            var method = new MethodInfo();
            method.AccessModifier = AccessModifier.Public;
            method.ReturnType = typeof (bool).Name;
            method.Name = "InitializeStatoAttuale";
            // The generated body returns false for a null item and otherwise delegates to
            // StatoManager; the line breaks are embedded in the string.
            method.MethodBody = "if (item == null)\r\n        return false;\r\n    StatoManager manager = new StatoManager();\r\n    return manager.InitializeStatoAttuale(this, item);";
            method.Parameters.Add(new Parameter { Name = "item", Type = typeof(RangeValueItem).Name });

            entityClass.AddMethodInfo(method);

            var method2 = new MethodInfo();
            method2.AccessModifier = AccessModifier.Public;
            method2.ReturnType = typeof(bool).Name;
            method2.Name = "InitializeStatoAttuale";
            // Returns false when the relation is already set; when either argument is 0 it calls
            // the parameterless manager overload, otherwise the one taking both values.
            method2.MethodBody = String.Format("if ({0} != null)\r\n    return false;\r\nStatoManager manager = new StatoManager();\r\nif (statoCode == 0 || idFlusso == 0)\r\n    return manager.InitializeStatoAttuale(this);\r\nelse\r\n    return manager.InitializeStatoAttuale(this, statoCode, idFlusso)", relationName);
            // Parameter carries only a name and a type, so the default value is written into the
            // name to produce an optional parameter.
            method2.Parameters.Add(new Parameter { Name = "statoCode = 0", Type = typeof(short).Name });
            method2.Parameters.Add(new Parameter { Name = "idFlusso = 0", Type = typeof(short).Name });

            entityClass.AddMethodInfo(method2);
        }

        /// <summary>
        /// Emits the extended-attribute members: ExtensionInfo, type and subtype ids, a creation
        /// guard and CreateExtensionInfo; it needs exactly one AttributiEstesiValoriCO relation and
        /// at least one free-extension relation.
        /// </summary>
        private void AddAttributiEstesiStuff(IEntityDescriptor entityDescriptor, ClassInfo entityClass)
        {
            var relationName = entityDescriptor.InternalRelations.Single(r => string.Equals("AttributiEstesiValoriCO", r.DependentEntityDescriptor.EntityName)).PrincipalNavigationPropertyName;

            var customGetSetProperty = new CustomGetSetProperty();
            customGetSetProperty.Name = "ExtensionInfo";
            customGetSetProperty.Type = typeof(IExtension).Name;
            customGetSetProperty.IsReadOnly = true;
            customGetSetProperty.GetStatements.Add(String.Format("return {0};", relationName));
            customGetSetProperty.AccessModifier = AccessModifier.Public;

            entityClass.AddProperty(customGetSetProperty);

            // ExtendedAttributesType as text is used both as the literal returned by
            // IdTipoAttributi and as the database lookup value below.
            var dependentTypeProperty = entityDescriptor.InternalRelations.First(r => r.IsFreeExtension).DependentEntityDescriptor.ExtendedAttributesType.ToString();

            var customGetSetProperty2 = new CustomGetSetProperty();
            customGetSetProperty2.Name = "IdTipoAttributi";
            customGetSetProperty2.Type = typeof(short).Name;
            customGetSetProperty2.IsReadOnly = true;
            customGetSetProperty2.GetStatements.Add(String.Format("return {0};", dependentTypeProperty));
            customGetSetProperty2.AccessModifier = AccessModifier.Public;

            entityClass.AddProperty(customGetSetProperty2);

            // Runs a database query at generation time; the returned subtype id is embedded as a
            // literal in the generated getter.
            var sottotipoAttributiEstesi = GetSottotipoAttributiEstesi(dependentTypeProperty);

            var customGetSetProperty3 = new CustomGetSetProperty();
            customGetSetProperty3.Name = "IdSottoTipoAttributi";
            customGetSetProperty3.Type = typeof(int).Name;
            customGetSetProperty3.IsReadOnly = true;
            customGetSetProperty3.GetStatements.Add(String.Format("return {0};", sottotipoAttributiEstesi));
            customGetSetProperty3.AccessModifier = AccessModifier.Public;

            entityClass.AddProperty(customGetSetProperty3);

            var customGetSetProperty4 = new CustomGetSetProperty();
            customGetSetProperty4.Name = "CanCreateExtensionInfo";
            customGetSetProperty4.Type = typeof(bool).Name;
            customGetSetProperty4.IsReadOnly = true;
            // These statements run inside the generated entity at run time: it can create
            // extension info only when the free-extension dependent descriptor exists and has
            // properties.
            customGetSetProperty4.GetStatements.Add("IRelationDescriptorCollection relations = CurrentEntityDescriptor.InternalRelations;");
            customGetSetProperty4.GetStatements.Add("IRelationDescriptor freeExtension = relations.First(ir => ir.IsFreeExtension);");
            customGetSetProperty4.GetStatements.Add("IEntityDescriptor dependentEntityDescriptor = freeExtension.DependentEntityDescriptor;");
            customGetSetProperty4.GetStatements.Add("return dependentEntityDescriptor != null && dependentEntityDescriptor.Properties.Count > 0;");
            customGetSetProperty4.AccessModifier = AccessModifier.Public;

            entityClass.AddProperty(customGetSetProperty4);

            var keyProperty = entityDescriptor.InternalRelations.Single(r => string.Equals("AttributiEstesiValoriCO", r.DependentEntityDescriptor.EntityName)).PrincipalAssociationProperties.Single().PropertyName;

            // The generated body saves the key Guid, replaces the relation with a new entity,
            // restores the key and links the new entity's type and subtype; the doubled braces
            // become literal braces after string.Format.
            var method = new MethodInfo
                             {
                                 AccessModifier = AccessModifier.Public,
                                 ReturnType = "void",
                                 Name = "CreateExtensionInfo",
                                 MethodBody = string.Format("if (!CanCreateExtensionInfo)\r\n        return;\r\n    Guid g = {0};\r\n    {1} = CreateNewEntityAttributiEstesiValoriCO();\r\n    {0} = g;\r\n    AttributiEstesi.Co5lGuid = {0};\r\n    AttributiEstesi.SetExternal_Tipo_FromKey(new AttributiEstesiTipiCO.AttributiEstesiTipiCOKey {{ Idtipo = IdTipoAttributi }});\r\n    AttributiEstesi.SetExternal_SottoTipo_FromKey(new AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey {{ Idstipo = IdSottoTipoAttributi }});", keyProperty, relationName)
                             };

            entityClass.AddMethodInfo(method);
        }

        /// <summary>
        /// Returns the first CO5H_IDSTIPO row for the given type as a string; a null or empty type
        /// throws before any query, and a type with no row throws after the connection is disposed.
        /// </summary>
        private string GetSottotipoAttributiEstesi(string valoreTipo)
        {
            if (string.IsNullOrEmpty(valoreTipo))
                throw new ArgumentException("valoreTipo");

            var connectionProvider = ServerSession.Current.ConnectionProvider;
            using (var wrappedConnection = connectionProvider.Wrap())
            {
                using (DbCommand c = wrappedConnection.Connection.CreateCommand())
                {
                    c.CommandText = @"
SELECT TOP 1 CO5H_IDSTIPO
FROM CO5H_SOTTOTIPIATTRIBUTI
WHERE CO5H_IDTIPO_CO5A = @idTipo
";
                    DbParameter idTipoParameter = c.CreateParameter();
                    idTipoParameter.ParameterName = "@idTipo";
                    // The value is bound as a parameter rather than concatenated into the SQL
                    // text.
                    idTipoParameter.Value = valoreTipo;
                    c.Parameters.Add(idTipoParameter);
                    using (DbDataReader r = c.ExecuteReader())
                    {
                        if (r.Read())
                        {
                            // Column 0 must be readable as a 32-bit integer, or GetInt32 throws.
                            var response = r.GetInt32(0);
                            return response.ToString();
                        }
                    }
                }
            }

            throw new ArgumentException(string.Format("Nessun sottotipo trovato per il tipo {0}", valoreTipo));
        }

        /// <summary>
        /// Emits explicit IWithPubblicazioneAttuale members, a change event and two partial hooks;
        /// it needs exactly one PubblicazioneAttualeCO relation with a single-column key.
        /// </summary>
        private void AddDMSStuff(IEntityDescriptor entityDescriptor, ClassInfo entityClass)
        {
            var customGetSetProperty = new CustomGetSetProperty();
            customGetSetProperty.Name = typeof(IWithPubblicazioneAttuale).Name + ".EntityName";
            customGetSetProperty.Type = typeof(String).Name;
            customGetSetProperty.IsReadOnly = true;
            // Refers to the Informations constant generated later in CreateCompilationUnit; order
            // does not matter because both end up in the same emitted class.
            customGetSetProperty.GetStatements.Add("return Informations.EntityName;");
            customGetSetProperty.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty);

            var relationName = entityDescriptor.InternalRelations.Single(r => string.Equals("PubblicazioneAttualeCO", r.DependentEntityDescriptor.EntityName)).PrincipalNavigationPropertyName;

            var customGetSetProperty2 = new CustomGetSetProperty();
            customGetSetProperty2.Name = typeof(IWithPubblicazioneAttuale).Name + ".PubblicazioneAttuale";
            customGetSetProperty2.Type = typeof(IPubblicazioneAttualeContract).Name;
            customGetSetProperty2.IsReadOnly = true;
            customGetSetProperty2.GetStatements.Add(string.Format("return {0};", relationName));
            customGetSetProperty2.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty2);

            var keyProperty = entityDescriptor.InternalRelations.Single(r => string.Equals("PubblicazioneAttualeCO", r.DependentEntityDescriptor.EntityName)).PrincipalAssociationProperties.Single().PropertyName;

            var customGetSetProperty3 = new CustomGetSetProperty();
            customGetSetProperty3.Name = typeof(IWithPubblicazioneAttuale).Name + ".Guid";
            customGetSetProperty3.Type = typeof(Guid).Name;
            customGetSetProperty3.IsReadOnly = true;
            customGetSetProperty3.GetStatements.Add(String.Format("return {0};", keyProperty));
            customGetSetProperty3.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty3);

            var eventInfo = new EventInfo();
            eventInfo.AccessModifier = AccessModifier.Public;
            eventInfo.Name = "OnPubblicazioneAttualePropertyChanged";
            eventInfo.Type = "EventHandler<PubblicazioneEventArgs>";

            entityClass.AddEvent(eventInfo);

            var customGetSetProperty4 = new CustomGetSetProperty();
            customGetSetProperty4.Name = typeof(IWithPubblicazioneAttuale).Name + ".EntityCode";
            customGetSetProperty4.Type = typeof(int).Name;
            customGetSetProperty4.IsReadOnly = true;
            customGetSetProperty4.GetStatements.Add("int entityCode = 0;");
            // PreGet_EntityCode is a partial method, so when no implementation exists the call is
            // removed by the C# compiler and the getter returns 0.
            customGetSetProperty4.GetStatements.Add("PreGet_EntityCode(ref entityCode);");
            customGetSetProperty4.GetStatements.Add("return entityCode;");
            customGetSetProperty4.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty4);

            var entityCodeParam = new Parameter() { Name = "entityCode", IsRef = true, Type = typeof(int).Name };

            var pifm = new PartialMethodInfo()
                           {
                               Name = "PreGet_EntityCode",
                               ReturnType = "void"
                           };

            pifm.Parameters.Add(entityCodeParam);

            entityClass.AddMethodInfo(pifm);

            var customGetSetProperty5 = new CustomGetSetProperty();
            customGetSetProperty5.Name = typeof(IWithPubblicazioneAttuale).Name + ".AdditionalParams";
            customGetSetProperty5.Type = typeof(object[]).Name;
            customGetSetProperty5.IsReadOnly = true;
            customGetSetProperty5.GetStatements.Add("object[] adds = null;");
            // Same pattern: with no implementation of the partial hook, the generated getter
            // returns null.
            customGetSetProperty5.GetStatements.Add("PreGet_AdditionalParams(ref adds);");
            customGetSetProperty5.GetStatements.Add("return adds;");
            customGetSetProperty5.AccessModifier = AccessModifier.None;

            entityClass.AddProperty(customGetSetProperty5);

            var additionalsParam = new Parameter() { Name = "adds", IsRef = true, Type = typeof(object[]).Name };

            var pifm2 = new PartialMethodInfo()
            {
                Name = "PreGet_AdditionalParams",
                ReturnType = "void"
            };

            pifm2.Parameters.Add(additionalsParam);

            entityClass.AddMethodInfo(pifm2);
        }

        /// <summary>
        /// Only the Automated embedded type gets a specialized class model; every other value,
        /// including Generic, gets a plain ClassInfo.
        /// </summary>
        private ClassInfo CreateEmptyEntityClass(IEntityDescriptor entityDescriptor)
        {
            switch (entityDescriptor.EmbeddedEntityType)
            {
                case EmbeddedEntityTypeEnum.Automated:
                    return new AutomatedClassInfo();
            }

            return new ClassInfo();
        }

        /// <summary>
        /// Adds CreateNewEntity&lt;Type&gt;, which constructs the related entity and calls
        /// InitializeWithDefaults on it.
        /// </summary>
        private static void AddCreateMethod(ClassInfo entityClass, NavigationProperty navigationProperty)
        {
            var method = new InstructionMethodInfo<CodeLine>();
            var type = navigationProperty.Type;
            method.Name = string.Format("CreateNewEntity{0}", type);
            method.ReturnType = type;
            method.AddInstructionToMethodBody(new CodeLine(string.Format("var entity = new {0}();", type)));
            method.AddInstructionToMethodBody(new CodeLine("((IEntity)entity).InitializeWithDefaults();"));
            method.AddInstructionToMethodBody(new CodeLine("return entity;"));
            entityClass.AddMethodInfo(method);
        }

        /// <summary>
        /// Creates the InitializeRequiredInternalRelations override on first use and appends one
        /// assignment per required relation, so three required relations give three lines in one
        /// method.
        /// </summary>
        private static void AddInitializeRequiredInternalRelationsMethod(ClassInfo entityClass, NavigationProperty navigationProperty)
        {
            // The cast throws if a method with this name already exists but is not an
            // InstructionMethodInfo<CodeLine>.
            var initializeRequiredInternalRelationsMethodInfo = (InstructionMethodInfo<CodeLine>)entityClass.MethodInfos.SingleOrDefault(mi => mi.Name == "InitializeRequiredInternalRelations");
            if (initializeRequiredInternalRelationsMethodInfo == null)
            {
                initializeRequiredInternalRelationsMethodInfo = new InstructionMethodInfo<CodeLine>
                    {
                        AccessModifier = AccessModifier.Protected,
                        ReturnType = "void",
                        IsOverride = true,
                        Name = "InitializeRequiredInternalRelations"
                    };
                entityClass.AddMethodInfo(initializeRequiredInternalRelationsMethodInfo);
            }

            initializeRequiredInternalRelationsMethodInfo.AddInstructionToMethodBody(new CodeLine(string.Format("{0} = {1};", navigationProperty.Name, string.Format("CreateNewEntity{0}()", navigationProperty.Type))));
        }

        /// <summary>
        /// True only when the relation excludes the foreign key from the entity and the columns are
        /// not shared by several relations.
        /// </summary>
        private bool ForeignKeyMustBePublic(IRelationDescriptor relationDescriptor, IEntityDescriptor entity, IPropertyDescriptorCollection associationProperties)
        {
            return relationDescriptor.ExcludeForeignKeyOnEntity && !MetaDataService.IsMultiRelationFk(entity, associationProperties);
        }

        private bool IsNotYetGenerated(IEntityDescriptor entityDescriptor)
        {
            return _marker.IsMarked(entityDescriptor) == false;
        }

        /// <summary>
        /// Typed wrapper over IEntityWithKey.CurrentKey that casts the base key to this entity's
        /// key class.
        /// </summary>
        private PropertyBase BuildEntityCurrentKeyProperty(IEntityDescriptor entityDescriptor)
        {
            ReadonlyProperty property = new ReadonlyProperty
            {
                Name = "CurrentKey",
                AccessModifier = AccessModifier.Public,
                Type = entityDescriptor.GetEntityKeyName(false)
            };
            property.ReturnStatements.Add(String.Format("return ({0})((IEntityWithKey)this).CurrentKey;", property.Type));
            return property;
        }

        /// <summary>
        /// Compares system types first: equal types give None; nullable parent with non-nullable
        /// child gives ParentNullable, the reverse gives ChildNullable, and any other difference
        /// gives None.
        /// </summary>
        private static TypeMismatch GetMismatchTypeEnum(IPropertyDescriptor parent, IPropertyDescriptor child)
        {
            if (parent.GetSystemPropertyType() == child.GetSystemPropertyType())
            {
                return TypeMismatch.None;
            }
            if (parent.IsNullableType() && !child.IsNullableType())
            {
                return TypeMismatch.ParentNullable;
            }
            if (!parent.IsNullableType() && child.IsNullableType())
            {
                return TypeMismatch.ChildNullable;
            }
            return TypeMismatch.None;
        }

        /// <summary>
        /// String defaults swap single quotes for double quotes, so 'ABC' becomes "ABC"; DateTime
        /// defaults lose all quotes and are wrapped in DateTime.Parse; other types are emitted as
        /// written in the metadata.
        /// </summary>
        private static PrimitivePropertyDefault BuildPrimitivePropertyDefault(IPropertyDescriptor propertyDescriptor)
        {
            if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(String).FullName)
                return new PrimitivePropertyDefault(propertyDescriptor.DefaultValue.Replace('\'', '\"'), propertyDescriptor.GetBackingFieldName());
            else if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(DateTime).FullName)
                return new PrimitivePropertyDefault(String.Format("DateTime.Parse({0})", propertyDescriptor.DefaultValue.Replace("'", "").Replace("\"", "").Quote()), propertyDescriptor.GetBackingFieldName());

            return new PrimitivePropertyDefault(propertyDescriptor.DefaultValue, propertyDescriptor.GetBackingFieldName());
        }

        /// <summary>
        /// Builds the WCF-facing object-params property, marked obsolete with error=true so that
        /// code referencing it fails to compile, and backed by an implicit interface property.
        /// </summary>
        private static ParmeterInfoProperty BuildObjParamInfoProperty()
        {
            var backingFieldName = ApplicationOptions.Component.EntitySettings.ObjectParamInternfacePropertyName;
            var interfaceName = typeof(SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code.IParamsInfoProvider).Name;
            var backingPropertyType = new ImplicitInterfaceProperty { Name = backingFieldName, InterfaceType = interfaceName, Type = typeof(BaseObjectParamsInfo).Name };

            var prop = new ParmeterInfoProperty
                       {
                           BackingProp = backingPropertyType,
                           BackingPropInterface = interfaceName,
                           BackingPropShortName = backingFieldName,
                           Attributes = { "Obsolete(\"NOT USE THIS PROPERTY, IS ONLY FOR WCF PURPOSE.\", true)" },
                           Name = ApplicationOptions.Component.EntitySettings.ObjectParamPropertyName,
                           AccessModifier = AccessModifier.Internal,
                           GetAccessModifier = AccessModifier.Internal,
                           SetAccessModifier = AccessModifier.Internal,
                           Type = typeof(BaseObjectParamsInfo).Name,
                       };
            return prop;
        }

        /// <summary>
        /// Also sets p.IsNullableType on the entity property passed in, as a side effect.
        /// </summary>
        private static PropertyBase BuildKeyProperty(Property p, ClassInfo classInfo)
        {
            var result = new CustomGetSetProperty { AccessModifier = AccessModifier.Public, Name = p.Name, Type = p.Type };
            p.IsNullableType = p.Type.IsNullableType();
            result.Attributes.Add("DataMember");
            result.BackingField = new FieldInfo { AccessModifier = AccessModifier.Private, Name = p.Name.ToBackingFieldName(), Type = p.Type };


            // Getter: when the key has an owning entity it returns the owner's property value,
            // otherwise its own backing field.
            var ifStatementGet = "if(EntityOwner != null)";
            var bracket1Get = "{";
            var returngetstatement = String.Format("\treturn (({0})EntityOwner).{1};", classInfo.Name, p.Name);
            var bracket2Get = "}";
            var getstatement = String.Format("return {0};", result.BackingField.Name);
            result.GetStatements.Add(ifStatementGet);
            result.GetStatements.Add(bracket1Get);
            result.GetStatements.Add(returngetstatement);
            result.GetStatements.Add(bracket2Get);
            result.GetStatements.Add(getstatement);


            // Setter: always writes the backing field first, then forwards the value to the owner
            // when one is set, keeping both in sync.
            var setSatement = string.Format("{0} = value;", p.Name.ToBackingFieldName());
            var ifStatementSet = "if(EntityOwner != null)";
            var bracket1Set = "{";
            var returnSetstatement = String.Format("\t(({0})EntityOwner).{1} = value;", classInfo.Name, p.Name);
            var bracket2Set = "}";
            result.SetStatements.Add(setSatement);
            result.SetStatements.Add(ifStatementSet);
            result.SetStatements.Add(bracket1Set);
            result.SetStatements.Add(returnSetstatement);
            result.SetStatements.Add(bracket2Set);

            return result;
        }

        /// <summary>
        /// Chooses the navigation kind, builds the matching property model, then adds attributes,
        /// create methods and key defaults; isExternal selects the principal-side navigation type,
        /// otherwise the dependent side.
        /// </summary>
        private static NavigationProperty BuildNavigationProperty(ClassInfo cInfo, IRelationDescriptor relationDescriptor, bool isExternal, bool addNavigationDefaults)
        {
            NavigationProperty property;
            NavigationType navigationType;
            if (isExternal)
            {
                navigationType = relationDescriptor.GetPrincipalNavigationType(true);
            }
            else
            {
                navigationType = relationDescriptor.GetDependantNavigationType(false);
                // An internal relation with principal multiplicity * is always treated as
                // FakeSingle, whatever the descriptor reports.
                if (relationDescriptor.PrincipalMultiplicity == "*")
                {
                    navigationType = NavigationType.FakeSingle;
                }
            }
            // create the correct navigation property depending on the relationship type
            var relationPropType = relationDescriptor.GetNavigationPropertyType(isExternal, navigationType);
            switch (navigationType)
            {
                case NavigationType.Single:
                    property = BuildSingleNavigationProperty(relationDescriptor, false, isExternal, relationPropType);
                    if (isExternal)
                    {
                        // When external sync is enabled at run time, resetting this navigation
                        // also nulls each child relation's navigation property.
                        if (relationDescriptor.ChildRelations.Any())
                        {
                            (property as SingleNavigationProperty).AddResetInstruction("if(((IEntity)this).IsExternalSyncEnabled)");
                            (property as SingleNavigationProperty).AddResetInstruction("{");
                            foreach (var childRelation in relationDescriptor.ChildRelations)
                            {
                                (property as SingleNavigationProperty).AddResetInstruction(string.Format("\t {0} = null;", childRelation.PrincipalNavigationPropertyName));
                            }
                            (property as SingleNavigationProperty).AddResetInstruction("}");
                        }

                        foreach (var iPropertyDescriptor in relationDescriptor.PrincipalAssociationProperties)
                        {
                            // Columns of the state-table type keep their value on reset; all
                            // others are set to their null value.
                            if (iPropertyDescriptor.PropertyDomainInfo.GEType == FormatTypeEnum.IsStateTable)
                            {
                                // per stato
                                continue;
                            }
                            (property as SingleNavigationProperty).AddResetInstructionKey(string.Format("{0} = {1};", iPropertyDescriptor.PropertyName, iPropertyDescriptor.GetNullValue()));
                        }
                    }
                    break;
                case NavigationType.Collection:
                    property = BuildCollectionNavigationProperty(relationDescriptor, relationPropType, r => r.PrincipalNavigationPropertyName);
                    break;
                case NavigationType.FakeSingle:
                case NavigationType.FakeCollection:
                    property = BuildFakeNavigationProperty(relationDescriptor, relationDescriptor.DependentEntityDescriptor.GetClassSetName(), false, isExternal);
                    break;
                default:
                    // Any navigation type not listed above stops generation with the relation name
                    // in the message.
                    throw new ArgumentOutOfRangeException("relationDescriptor", navigationType, "Unexpected navigation type for relationdescriptor RelationName = " + relationDescriptor.RelationName);
            }

            property.Attributes.Add("DataMember");
            property.Name = relationDescriptor.PrincipalNavigationPropertyName;
            property.AccessModifier = AccessModifier.Public;
            property.GetAccessModifier = relationDescriptor.GetGetAccessModifier(false);
            property.SetAccessModifier = relationDescriptor.GetSetAccessModifier(false);
            property.IsExternal = isExternal;
            property.Type = relationPropType;

            // Fake navigation types get CreateNewEntity<Type>, which delegates to the Ext property
            // added by BuildFakeNavigationProperty.
            if (navigationType == NavigationType.FakeCollection || navigationType == NavigationType.FakeSingle)
            {
                cInfo.AddMethodInfo(BuildCreateNewEntityMethod(property.Type, property.Name + "Ext"));
            }

            // Internal single relations that are not free extensions get a create method; when the
            // dependent multiplicity is 1, that relation is also initialized by
            // InitializeRequiredInternalRelations.
            if (!isExternal && navigationType == NavigationType.Single && !relationDescriptor.IsFreeExtension)
            {
                AddCreateMethod(cInfo, property);
                if (relationDescriptor.DependentMultiplicity == "1")
                {
                    AddInitializeRequiredInternalRelationsMethod(cInfo, property);
                }
            }

            if (isExternal)
            {
                property.Attributes.Add(typeof(ExternalRelationAttribute).Name);
                if (relationDescriptor.PrincipalMultiplicity == "1")
                {
                    property.Attributes.Add(String.Format("{0}", typeof(MandatoryAttribute).Name));
                }
            }
            else
            {
                switch (navigationType)
                {
                    case NavigationType.Single:
                    case NavigationType.FakeSingle:
                    case NavigationType.FakeCollection:
                        property.Attributes.Add(String.Format("{0}", typeof(InternalSingleRelationAttribute).Name));
                        if (relationDescriptor.DependentMultiplicity == "1")
                        {
                            property.Attributes.Add(String.Format("{0}", typeof(MandatoryAttribute).Name));
                        }
                        break;
                    case NavigationType.Collection:
                        property.Attributes.Add(String.Format("{0}", typeof(InternalMultipleRelationAttribute).Name));
                        break;
                }
            }

            // Both operands reduce to addNavigationDefaults, so external and internal relations
            // are handled the same way here.
            if (isExternal && addNavigationDefaults || !isExternal && addNavigationDefaults)
            {
                Debug.Assert(relationDescriptor.PrincipalAssociationProperties.Count == relationDescriptor.DependentAssociationProperties.Count);
                for (int i = 0; i < relationDescriptor.PrincipalAssociationProperties.Count; i++)
                {
                    var principal = relationDescriptor.PrincipalAssociationProperties[i];
                    if (principal.PropertyDomainInfo.GEType == FormatTypeEnum.IsStateTable)
                    {
                        // stato
                        continue;
                    }
                    var dependent = relationDescriptor.DependentAssociationProperties[i];
                    bool checkNull = HasToCheckNull(principal, dependent);
                    // Each default assigns the principal column from the related entity, for
                    // example a Customer navigation and a dependent Id column give
                    // (System.Int32)Customer.GetPropertyValue("Id"); checkNull is set when the
                    // principal is non-nullable and the dependent is nullable.
                    var aPnkeyDefaults = new NavigationPropertyKeyDefault(principal.PropertyName,
                        string.Format("({2}){0}.GetPropertyValue(\"{1}\")", property.Name, dependent.PropertyName, principal.PropertyDomainInfo.SystemTypeName),
                        principal.PropertyDomainInfo.SystemTypeName, checkNull);
                    property.NavigationPropertyKeyDefaults.Add(aPnkeyDefaults);
                }
            }
            property.InformationsPropertyName = property.PropName;
            return property;
        }

        /// <summary>
        /// getPropName chooses which side's navigation name forms the pre/post-set hook names.
        /// </summary>
        private static NavigationProperty BuildCollectionNavigationProperty(IRelationDescriptor relationDescriptor, string propType, Func<IRelationDescriptor, string> getPropName)
        {
            var result = new CollectionNavigationProperty
            {
                CollectionType = relationDescriptor.DependentEntityDescriptor.GetClassSetName(),
            };
            var backingField = new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities.FieldInfo
                                   {
                                       AccessModifier = AccessModifier.Private,
                                       Type = propType,
                                       Name = relationDescriptor.GetPrincipalBackingFieldName()
                                   };
            result.BackingField = backingField;
            // TrimEnd removes any trailing {, 0 or } characters from the template, so PreSet{0}
            // plus Orders gives PreSetOrders.
            result.PreSetMethodName = String.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreSetMethodName.TrimEnd("{0}".ToArray()), getPropName(relationDescriptor).Trim());
            result.PostSetMethodName = String.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PostSetMethodName.TrimEnd("{0}".ToArray()), getPropName(relationDescriptor).Trim());

            result.InformationsPropertyName = result.PropName;

            return result;
        }

        private static NavigationProperty BuildSingleNavigationProperty(IRelationDescriptor relationDescriptor, bool isChild, bool isExternal, string propertyType)
        {
            // Internal, non-child, non-free-extension relations get
            // InternalSingleNavigationProperty; every other case gets a plain
            // SingleNavigationProperty.
            var returnValue = isChild || relationDescriptor.IsFreeExtension || isExternal ?
                new SingleNavigationProperty() as NavigationProperty :
                new InternalSingleNavigationProperty();

            var backingField = isChild ? (FieldInfo) new UnexistentBackingField()
                                       : new FieldInfo();

            backingField.AccessModifier = AccessModifier.Private;
            backingField.Type = propertyType;
            if (isChild)
            {
                // For a child relation the backing field name is the expression
                // ((IEntity)this).ParentEntity, so the getter reads the parent entity through an
                // as-cast instead of a stored field.
                backingField.Name = "((IEntity)this).ParentEntity";
                (returnValue as SingleNavigationProperty).BackingFiledGetterValue = String.Format("{0} as {1}", backingField.Name, propertyType);
            }
            else
            {
                backingField.Name = relationDescriptor.GetPrincipalBackingFieldName();
            }
            returnValue.BackingField = backingField;

            var propName = (isChild ? relationDescriptor.DependentNavigationPropertyName : relationDescriptor.PrincipalNavigationPropertyName);

            returnValue.PreSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreSetMethodName.TrimEnd("{0}".ToArray()), propName.Trim());
            returnValue.PostSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PostSetMethodName.TrimEnd("{0}".ToArray()), propName.Trim());
            returnValue.InformationsPropertyName = returnValue.PropName;

            // Internal single navigations get a Removed<name> auto property for
            // GetRemovableEntities, plus flags for the StatoAttualeCO and PubblicazioneAttualeCO
            // dependents.
            if (isExternal == false && isChild == false && relationDescriptor.IsFreeExtension == false)
            {
                var removedPropName = String.Format("Removed{0}", propName);
                var internalRetValue = ((InternalSingleNavigationProperty)returnValue);
                internalRetValue.RemovedProperty = new AutoProperty { AccessModifier = AccessModifier.Internal, Attributes = { "DataMember" }, Name = removedPropName, Type = relationDescriptor.DependentEntityDescriptor.GetClassName() };
                internalRetValue.IsRelationToStatoAttualeCO = string.Equals(@"StatoAttualeCO", relationDescriptor.DependentEntityDescriptor.EntityName);
                internalRetValue.IsRelationToPubblicazioneAttualeCO = string.Equals(@"PubblicazioneAttualeCO", relationDescriptor.DependentEntityDescriptor.EntityName);
            }

            return returnValue;
        }

        /// <summary>
        /// Fake navigations expose an internal &lt;name&gt;Ext collection property backed by a
        /// field of the set type; the internal variant also gets a Removed&lt;name&gt; property.
        /// </summary>
        private static FakeNavigationProperty BuildFakeNavigationProperty(IRelationDescriptor relationDescriptor, string collectionType, bool isChild, bool isExternal)
        {
            var retValue = !isChild && !relationDescriptor.IsFreeExtension && !isExternal ? new InternalSingleFakeNavigationProperty() as FakeNavigationProperty : new FakeNavigationProperty();
            var propName = isChild ? relationDescriptor.DependentNavigationPropertyName : relationDescriptor.PrincipalNavigationPropertyName;
            var extPropName = String.Format("{0}Ext", propName);
            var backingField = new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities.FieldInfo
                                   {
                                       AccessModifier = AccessModifier.Private,
                                       Type = collectionType,
                                       Name = relationDescriptor.GetPrincipalBackingFieldName()
                                   };

            var extendedProperty = new ExtensionCollectionProperty
                                       {
                                           Attributes = { "DataMember" },
                                           Name = extPropName,
                                           AccessModifier = AccessModifier.Internal,
                                           Type = backingField.Type,
                                           CollectionType = collectionType,
                                           BackingField = backingField
                                       };
            retValue.ExtensionProperty = extendedProperty;
            retValue.PreSetMethodName = String.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreSetMethodName.TrimEnd("{0}".ToArray()), propName.Trim());
            retValue.PostSetMethodName = String.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PostSetMethodName.TrimEnd("{0}".ToArray()), propName.Trim());
            if (!isChild && !isExternal && !relationDescriptor.IsFreeExtension)
            {
                var removedPropName = String.Format("Removed{0}", propName);
                var internalret = ((InternalSingleFakeNavigationProperty)retValue);
                internalret.RemovedProperty = new AutoProperty { AccessModifier = AccessModifier.Internal, Attributes = { "DataMember" }, Name = removedPropName, Type = relationDescriptor.DependentEntityDescriptor.GetClassName() };
            }
            return retValue;
        }

        /// <summary>
        /// Builds an extension navigation whose &lt;name&gt;Ext property is marked obsolete, is
        /// virtual and has a backing field named from the Ext name; obsolete marking is disabled on
        /// the navigation itself.
        /// </summary>
        private static ExtensionNavigationProperty BuildExtensionNavigationProperty(IRelationDescriptor relationDescriptor)
        {
            var property = new ExtensionNavigationProperty { DisableObsolete = true };
            var extPropName = String.Format("{0}Ext", relationDescriptor.PrincipalNavigationPropertyName);
            var backingField = new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities.FieldInfo
                                   {
                                       AccessModifier = AccessModifier.Private,
                                       Type = relationDescriptor.DependentEntityDescriptor.GetClassSetName(),
                                       Name = extPropName.ToBackingFieldName()
                                   };

            var extendedProperty = new ExtensionProperty
                                       {
                                           Attributes = { @"Obsolete(""Non usare, solo per WCF"")", "DataMember" },
                                           Name = extPropName,
                                           AccessModifier = AccessModifier.Internal,
                                           IsVirtual = true,
                                           Type = backingField.Type,
                                           BackingField = backingField
                                       };
            property.CollectionNavigationProperty = extendedProperty;

            property.InformationsPropertyName = property.PropName;
            
            return property;
        }

        /// <summary>
        /// The generated method delegates creation to the named Ext collection property.
        /// </summary>
        private static MethodInfo BuildCreateNewEntityMethod(string entityTypeName, string extPropertyName)
        {
            var result = new MethodInfo()
                             {
                                 AccessModifier = AccessModifier.Public,
                                 Name = String.Format("CreateNewEntity{0}", entityTypeName),
                                 ReturnType = entityTypeName,
                                 MethodBody = String.Format("return {0}.CreateNewEntity()", extPropertyName)
                             };

            return result;
        }

        /// <summary>
        /// True only when the principal side cannot be null and the dependent side can.
        /// </summary>
        private static bool HasToCheckNull(IPropertyDescriptor principal, IPropertyDescriptor dependent)
        {
            return
                principal.IsNullableType() == false &&
                dependent.IsNullableType() == true;
        }

        /// <summary>
        /// Builds the dependent-side navigation toward the parent; FakeSingle is treated as Single,
        /// and a collection type uses the parent's set class name.
        /// </summary>
        private static NavigationProperty BuildChildNavigationProperty(IRelationDescriptor relationDescriptor)
        {
            NavigationProperty property;
            var navigationType = relationDescriptor.GetPrincipalNavigationType(true);
            var entityTypeName = navigationType == NavigationType.Collection ? relationDescriptor.PrincipalEntityDescriptor.GetClassSetName() : relationDescriptor.PrincipalEntityDescriptor.GetClassName();
            if (navigationType == NavigationType.FakeSingle)
                navigationType = NavigationType.Single;

            switch (navigationType)
            {
                case NavigationType.Single:
                    property = BuildSingleNavigationProperty(relationDescriptor, true, false, entityTypeName);
                    break;
                case NavigationType.Collection:
                    property = BuildCollectionNavigationProperty(relationDescriptor, entityTypeName, r => r.DependentNavigationPropertyName);
                    break;
                case NavigationType.FakeCollection:
                    property = BuildFakeNavigationProperty(relationDescriptor, relationDescriptor.PrincipalEntityDescriptor.GetClassSetName(), true, false);
                    break;
                default:
                    throw new ArgumentOutOfRangeException("relationDescriptor", navigationType, "Unexpected navigation type for relationdescriptor RelationName = " + relationDescriptor.RelationName);
            }
            property.AccessModifier = AccessModifier.Public;
            property.Attributes.Add("DataMember");
            property.Name = relationDescriptor.DependentNavigationPropertyName;
            property.GetAccessModifier = relationDescriptor.GetGetAccessModifier(true);
            property.SetAccessModifier = relationDescriptor.GetSetAccessModifier(true);
            property.Type = entityTypeName;

            Debug.Assert(relationDescriptor.PrincipalAssociationProperties.Count == relationDescriptor.DependentAssociationProperties.Count);
            for (int i = 0; i < relationDescriptor.PrincipalAssociationProperties.Count; i++)
            {
                // The arguments are swapped compared with BuildNavigationProperty, so the check
                // fires when this entity's column is non-nullable and the parent's column is
                // nullable.
                bool checkNull = HasToCheckNull(relationDescriptor.DependentAssociationProperties[i], relationDescriptor.PrincipalAssociationProperties[i]);
                property.NavigationPropertyKeyDefaults.Add(new NavigationPropertyKeyDefault(relationDescriptor.DependentAssociationProperties[i].PropertyName,
                         string.Format("({2}){0}.GetPropertyValue(\"{1}\")", property.Name, relationDescriptor.PrincipalAssociationProperties[i].PropertyName, relationDescriptor.PrincipalAssociationProperties[i].PropertyDomainInfo.SystemTypeName),
                         relationDescriptor.PrincipalAssociationProperties[i].PropertyDomainInfo.SystemTypeName, checkNull));
            }

            property.InformationsPropertyName = property.PropName;

            return property;
        }

        /// <summary>
        /// Builds SetExternal_&lt;name&gt;_FromKey; the navigation property must already be on the
        /// class and implement IPartialMethodAware, or the cast or the later dereference throws.
        /// </summary>
        private MethodInfo BuildLoadExternalMethod(IRelationDescriptor relationDescriptor, ClassInfo entityClass)
        {
            var result = new MethodInfo
            {
                AccessModifier = AccessModifier.Public,
                ReturnType = "void",
                Name = String.Format("SetExternal_{0}_FromKey", relationDescriptor.PrincipalNavigationPropertyName)
            };

            var navigationProperty = (IPartialMethodAware)entityClass.Properties.SingleOrDefault(p => p.Name == relationDescriptor.PrincipalNavigationPropertyName);
            // A typed relation to Customer uses the parameter type Customer.CustomerKey; an
            // untyped one uses BaseKey.
            string keyTypeName = relationDescriptor.IsTyped ? String.Format("{0}.{0}Key", relationDescriptor.DependentEntityDescriptor.EntityName) : "BaseKey";

            result.Parameters.Add(new Parameter()
                                      {
                                          IsRef = false,
                                          Name = "externalKey",
                                          Type = keyTypeName
                                      });
            result.MethodBody = String.Format("LoadExternal(Informations.{0}, externalKey)", navigationProperty.InformationsPropertyName);

            return result;
        }

        /// <summary>
        /// Resets both static values to empty, then for Int16/Int32, Decimal and DateTime returns
        /// the min and max attribute types and normalizes the bounds; any other type returns an
        /// empty list.
        /// </summary>
        private static IList<Type> GetAttributeType(IPropertyDomainInfo domainInfo)
        {
            var result = new List<Type>(2);
            InvariantCultureMinValue = InvariantCultureMaxValue = String.Empty;
            var systemType = domainInfo.SystemTypeName;
            switch (systemType.ToLower())
            {
                case "system.int16":
                case "system.int32":
                    result.Add(typeof(MinIntValueAttribute));
                    result.Add(typeof(MaxIntValueAttribute));
                    InvariantCultureMaxValue = RetrieveIntValue(domainInfo.MaxValue);
                    InvariantCultureMinValue = RetrieveIntValue(domainInfo.MinValue);
                    break;
                case "system.decimal":
                    result.Add(typeof(MinDecimalValueAttribute));
                    result.Add(typeof(MaxDecimalValueAttribute));
                    InvariantCultureMaxValue = RetrieveDecimalValue(domainInfo.MaxValue);
                    InvariantCultureMinValue = RetrieveDecimalValue(domainInfo.MinValue);
                    break;
                case "system.datetime":
                    result.Add(typeof(MinDateTimeValueAttribute));
                    result.Add(typeof(MaxDateTimeValueAttribute));
                    InvariantCultureMaxValue = RetrieveDateValue(domainInfo.MaxValue);
                    InvariantCultureMinValue = RetrieveDateValue(domainInfo.MinValue);
                    break;
            }
            return result;
        }

        /// <summary>
        /// Normalizes to invariant text, so "042" becomes "42"; null stays null and non-numeric
        /// text throws FormatException.
        /// </summary>
        private static string RetrieveIntValue(string value)
        {
            return value == null ? null : Convert.ToInt32(value, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture);
        }

        private static string RetrieveDateValue(string value)
        {
            // Parses and re-formats with the invariant culture so the emitted attribute argument
            // does not depend on the generator machine's culture.
            return value == null ? null : DateTime.Parse(value, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Invariant decimal round trip: "+3" becomes "3", while "1.50" keeps its scale as "1.50".
        /// </summary>
        private static string RetrieveDecimalValue(string value)
        {
            return value == null ? null : Convert.ToDecimal(value, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Written by GetAttributeType and read straight after by BuildProperty; the value lives in
        /// static state between those two calls.
        /// </summary>
        private static string InvariantCultureMaxValue
        {
            get;
            set;
        }

        private static string InvariantCultureMinValue
        {
            get;
            set;
        }

        /// <summary>
        /// Turns one property descriptor into an EntityProperty with DataMember, range, min/max,
        /// mandatory and format attributes, a backing field, hook names and key flag.
        /// </summary>
        public static EntityProperty BuildProperty(IPropertyDescriptor propertyDescriptor)
        {
            var result = new EntityProperty();
            result.Attributes.Add("DataMember");

            if (propertyDescriptor.IsRangeValue && !String.IsNullOrEmpty(propertyDescriptor.PropertyDomainInfo.RangeName))
            {
                result.Attributes.Add(String.Format("{0}({1}=\"{2}\")", typeof(RangeOfValuesAttribute).Name, "RangeName", propertyDescriptor.PropertyDomainInfo.RangeName));
            }

            var attributes = GetAttributeType(propertyDescriptor.PropertyDomainInfo);

            // A minimum or maximum is supported only for Int16/Int32, Decimal and DateTime,
            // because for any other type the attribute list is empty and indexing it throws.
            if (!String.IsNullOrEmpty(propertyDescriptor.PropertyDomainInfo.MinValue))
            {
                result.Attributes.Add(String.Format("{0}(\"{1}\")", attributes[0].Name, InvariantCultureMinValue));
            }
            if (!String.IsNullOrEmpty(propertyDescriptor.PropertyDomainInfo.MaxValue))
            {
                result.Attributes.Add(String.Format("{0}(\"{1}\")", attributes[1].Name, InvariantCultureMaxValue));
            }

            if (propertyDescriptor.Mandatory)
            {
                result.Attributes.Add(String.Format("{0}", typeof(MandatoryAttribute).Name));
                // A mandatory DateTime without a default gets SqlDateTime.MinValue in the
                // universal sortable format; this changes the descriptor itself, not only the
                // generated property.
                if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(DateTime).FullName && propertyDescriptor.DefaultValue == null)
                {
                    propertyDescriptor.DefaultValue = SqlDateTime.MinValue.Value.ToString("u");
                }
            }

            // Concurrency columns get no format attributes at all.
            if (!propertyDescriptor.IsConcurrencyValue)
            {
                switch (propertyDescriptor.PropertyDomainInfo.GEType)
                {
                    case FormatTypeEnum.IsSimpleText:
                        // MaxLength 0 means no MaxTextLength attribute is added.
                        if (propertyDescriptor.PropertyDomainInfo.MaxLength != 0)
                            result.Attributes.Add(String.Format("{0}({1})", typeof(MaxTextLengthAttribute).Name, propertyDescriptor.PropertyDomainInfo.MaxLength));
                        if (propertyDescriptor.PropertyDomainInfo.AllowedChars.HasValue &&
                            propertyDescriptor.PropertyDomainInfo.AllowedChars.Value != AllowedChars.None)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(AllowedCharsAttribute).Name, typeof(AllowedChars).Name, propertyDescriptor.PropertyDomainInfo.AllowedChars));
                        if (propertyDescriptor.PropertyDomainInfo.StringCaseType.HasValue)
                        {
                            if (propertyDescriptor.PropertyDomainInfo.StringCaseType.Value == StringCaseTypeEnum.LowerCase)
                                result.Attributes.Add(String.Format("{0}", typeof(LowerCaseAttribute).Name));
                            else if (propertyDescriptor.PropertyDomainInfo.StringCaseType.Value == StringCaseTypeEnum.UpperCase)
                                result.Attributes.Add(String.Format("{0}", typeof(UpperCaseAttribute).Name));
                        }
                        if (propertyDescriptor.PropertyDomainInfo.AutoTrimMode.HasValue)
                            result.Attributes.Add(String.Format("{0}(TrimType = {1}.{2})", typeof(TrimAttribute).Name, typeof(TrimTypes).Name, propertyDescriptor.PropertyDomainInfo.AutoTrimMode.Value));
                        // Padding is emitted only when auto-fill is on and a fill character is
                        // set, and it pads to MaxLength.
                        if (propertyDescriptor.PropertyDomainInfo.IsAutoFill && propertyDescriptor.PropertyDomainInfo.AutoFillChar.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}, PaddingChar = '{2}')", typeof(PaddingAttribute).Name, propertyDescriptor.PropertyDomainInfo.MaxLength, propertyDescriptor.PropertyDomainInfo.AutoFillChar.Value));
                        break;
                    case FormatTypeEnum.IsInteger:
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        // Only int and decimal integer-format columns get WellFormedNumber, using
                        // MaxLength and a Scale of 0 when none is given.
                        if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(int).FullName || propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(decimal).FullName)
                            result.Attributes.Add(String.Format("{0}({1},{2})", typeof(WellFormedNumberAttribute).Name, propertyDescriptor.PropertyDomainInfo.MaxLength, propertyDescriptor.PropertyDomainInfo.Scale ?? 0));
                        break;
                    case FormatTypeEnum.IsMoney:
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        if (propertyDescriptor.PropertyDomainInfo.CurrencyLink.HasValue)
                        {
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(AdministrativeAmountAttribute).Name, typeof(CurrencyTypeEnum).Name, propertyDescriptor.PropertyDomainInfo.CurrencyLink.Value));
                        }
                        else
                        {
                            result.Attributes.Add(String.Format("{0}", typeof(AdministrativeAmountAttribute).Name));
                        }
                        break;
                    case FormatTypeEnum.IsMoney1:
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        if (propertyDescriptor.PropertyDomainInfo.CurrencyLink.HasValue)
                        {
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(TradeAmountAttribute).Name, typeof(CurrencyTypeEnum).Name, propertyDescriptor.PropertyDomainInfo.CurrencyLink.Value));
                        }
                        else
                        {
                            result.Attributes.Add(String.Format("{0}", typeof(TradeAmountAttribute).Name));
                        }
                        break;
                    case FormatTypeEnum.IsMoney2:
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        if (propertyDescriptor.PropertyDomainInfo.CurrencyLink.HasValue)
                        {
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(PriceAmountAttribute).Name, typeof(CurrencyTypeEnum).Name, propertyDescriptor.PropertyDomainInfo.CurrencyLink.Value));
                        }
                        else
                        {
                            result.Attributes.Add(String.Format("{0}", typeof(PriceAmountAttribute).Name));
                        }
                        break;
                    case FormatTypeEnum.IsQuantity:
                        result.Attributes.Add(String.Format("{0}", typeof(QuantityTypeAttribute).Name));
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        break;
                    case FormatTypeEnum.IsPercentage:
                        result.Attributes.Add(String.Format("{0}", typeof(PercentageAttribute).Name));
                        if (propertyDescriptor.PropertyDomainInfo.CompareToZero.HasValue)
                            result.Attributes.Add(String.Format("{0}({1}.{2})", typeof(CompareToZeroAttribute).Name, typeof(CompareToZeroEnum).Name, propertyDescriptor.PropertyDomainInfo.CompareToZero.Value));
                        break;
                    case FormatTypeEnum.IsBoolean:
                        result.Attributes.Add(String.Format("{0}", typeof(FlagAttribute).Name));
                        break;
                    case FormatTypeEnum.IsOdbcPath:
                        result.Attributes.Add(String.Format("{0}", typeof(EditPathAttribute).Name));
                        break;
                    case FormatTypeEnum.IsExternalCode:
                        // These three formats use fixed attribute arguments that do not depend on
                        // the domain info.
                        result.Attributes.Add(String.Format("{0}({1},{2})", typeof(WellFormedNumberAttribute).Name, 5, 0));
                        break;
                    case FormatTypeEnum.IsCoFreeField:
                        result.Attributes.Add(String.Format("{0}({1})", typeof(MaxTextLengthAttribute).Name, 20));
                        break;
                    case FormatTypeEnum.TaxCode:
                        result.Attributes.Add(String.Format("{0}({1},{2})", typeof(WellFormedNumberAttribute).Name, 12, 0));
                        break;
                    // These formats add no format-specific attributes.
                    case FormatTypeEnum.IsSimpleText16:
                    case FormatTypeEnum.IsSimpleText32: 
                    case FormatTypeEnum.IsState: 
                    case FormatTypeEnum.IsDate: 
                    case FormatTypeEnum.IsDateTime:
                    case FormatTypeEnum.IsFileName://Solo su C5OslRepfilespubblicati
                    case FormatTypeEnum.DefaultTypeList://Solo su C5OslRepfilespubblicati
                        break;
                    default:  
                        // Any format not listed stops generation with an
                        // ArgumentOutOfRangeException.
                        throw new ArgumentOutOfRangeException(String.Format("GEType {0} non gestito", propertyDescriptor.PropertyDomainInfo.GEType));
                }
            }

            result.Name = propertyDescriptor.PropertyName;
            result.AccessModifier = AccessModifier.Public;
            // The accessor modifiers come from the descriptor, while the property itself starts
            // public; CreateCompilationUnit may lower it later when both accessors are more
            // restrictive.
            result.GetAccessModifier = propertyDescriptor.GetModifier.ToAccessModifier();
            result.SetAccessModifier = propertyDescriptor.SetModifier.ToAccessModifier();
            result.Type = propertyDescriptor.GetSystemPropertyType();

            result.BackingField = new SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities.FieldInfo
                                  {
                                      AccessModifier = propertyDescriptor.GetBackingFieldAccessModifier(),
                                      Type = result.Type,
                                      Name = propertyDescriptor.GetBackingFieldName()
                                  };

            // Same TrimEnd rule as for navigation hooks, so with a PreGet{0} template a property
            // Name gives PreGetName.
            result.PreGetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreGetMethodName.TrimEnd("{0}".ToArray()), result.Name.Trim());
            result.PreSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreSetMethodName.TrimEnd("{0}".ToArray()), result.Name.Trim());
            result.PostSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PostSetMethodName.TrimEnd("{0}".ToArray()), result.Name.Trim());
            result.IsKey = propertyDescriptor.IsKey;

            // Uses PropName as the Informations constant name; relation processing may set it
            // again later.
            result.InformationsPropertyName = result.PropName;


            return result;
        }
    }
}
