/*
 * Turns each DTO descriptor into a compilation unit holding a partial profile class that sets up
 * mappings between the DTO and its entity. Generate is an iterator, so the constructor's null
 * checks run at once but each unit is built only as the sequence is enumerated. BuildClass gives
 * the class one constructor whose instruction lines are generated fluent mapping code: first the
 * entity-to-DTO map, then its reverse. Each map is closed by a semicolon and handed to a partial
 * CustomMappings hook. Collection relations on the reverse side also add private nested resolver
 * classes to the profile class.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;

using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.ProjectGenerator.Common;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code {
    public sealed class ProfileCompilationUnitGenerator : ICompilationUnitGenerator {
        private IEnumerable<IDTODescriptor> _dtos;
        private IFileSystemStructure _fileSystemStructure;

        public ProfileCompilationUnitGenerator(IEnumerable<IDTODescriptor> dtos,IFileSystemStructure fileSystemStructure ) {
            if (dtos == null) throw new System.ArgumentNullException("dtos");
            if (fileSystemStructure == null) throw new System.ArgumentNullException("fileSystemStructure");

            _dtos = dtos;
            _fileSystemStructure = fileSystemStructure;
        }

        public IEnumerable<CompilationUnit> Generate() {
            foreach (var dto in _dtos)
                yield return CreateCompilationUnit(dto);
        }

        private CompilationUnit CreateCompilationUnit(IDTODescriptor dtoDescriptor) {
            if (dtoDescriptor == null) throw new System.ArgumentNullException("dtoDescriptor");

            // Path.Combine places "<profile class name>.cs" under the folder that the file-system
            // structure assigns to profiles.
            var unit = new CompilationUnit {
                FileName = Path.Combine(_fileSystemStructure.GetLocationFor(SourceType.Profile), string.Format("{0}.{1}", dtoDescriptor.GetProfileClassName(), "cs"))
            };

            foreach (var use in ApplicationOptions.Component.ProfileSettings.ProfileUsings)
                unit.Usings.Add(use.Name);

            // Usings are added in this order: the configured profile usings, then the DTO
            // namespace, then the entity namespace. No duplicate check is made here.
            AddCustomUsing(unit, dtoDescriptor);

            // Fill runs before the namespace and the class are built, and both of those read the
            // descriptor's Entity, Properties and Relations.
            dtoDescriptor.Fill();
            unit.Namespace = string.Format("SolraDex.FenriVia.{0}.Profiles", dtoDescriptor.Entity.BizDescriptor.ComponentName);
            var ci = BuildClass(dtoDescriptor);
            unit.AddClass(ci);
            return unit;
        }

        private void AddCustomUsing(CompilationUnit unit, IDTODescriptor dtoDescriptor) {
            unit.Usings.Add(dtoDescriptor.GetNamespace());
            unit.Usings.Add(dtoDescriptor.Entity.GetNamespace());
        }


        internal static ClassInfo BuildClass(IDTODescriptor dtoDescriptor) {
            if (dtoDescriptor == null) throw new System.ArgumentNullException("dtoDescriptor");
            var ci = new ClassInfo {
                IsStatic = false,
                AccessModifier = AccessModifier.Public,
                IsPartial = true,
                IsCustom = false,
                Name = dtoDescriptor.GetProfileClassName(),
                BaseClass = "BaseProfile"
            };

            var ctorInfo = new ConstructorInfo();
            // The constructor is attached to the class before the mapping steps run, and
            // AddDtoToEntityMapping reaches the owning class through cInfo.Class to add nested
            // resolvers. No base constructor call is emitted.
            ci.AddCtorInfo(ctorInfo);
            ctorInfo.AccessModifier = AccessModifier.Public;
            ctorInfo.IsBaseConstructorCalled = false;

            // Order matters here: the DTO-to-entity block starts with toDto.ReverseMap(), so the
            // first block must already have declared the toDto variable.
            AddEntityToDtoMapping(ctorInfo, dtoDescriptor);
            AddDtoToEntityMapping(ctorInfo, dtoDescriptor);

            // The two partial CustomMappings declarations differ only in the generic argument
            // order of IMappingExpression, one per mapping direction. This lets hand-written
            // partial code add rules to either map.
            ci.AddMethodInfo(new PartialMethodInfo {
                AccessModifier = AccessModifier.Internal,
                Name = "CustomMappings",
                Parameters = 
                {
                    new Parameter 
                    {
                        Name = "expression",
                        Type = string.Format("IMappingExpression<{0}, {1}>", dtoDescriptor.EntityName, dtoDescriptor.DTOName)
                    }, 
                }
            });

            ci.AddMethodInfo(new PartialMethodInfo {
                AccessModifier = AccessModifier.Internal,
                Name = "CustomMappings",
                Parameters = 
                    {
                        new Parameter
                            {
                                Name = "expression",
                                Type = string.Format("IMappingExpression<{0}, {1}>", dtoDescriptor.DTOName, dtoDescriptor.EntityName)
                            }, 
                    }
            });

            return ci;
        }

        private static void AddEntityToDtoMapping(ConstructorInfo cInfo, IDTODescriptor dtoDescriptor) {
            if (cInfo == null) throw new System.ArgumentNullException("cInfo");

            // The chain starts with a declaration assigned from CreateMap and has no semicolon
            // yet. Each ForMember line is appended as a tab-indented continuation, and
            // AddSemicolon closes the statement later.
            cInfo.CtorInstructions.Add("// Entity => DTO");
            var mapFromEntity = string.Format("IMappingExpression<{0}, {1}> toDto = CreateMap<{0}, {1}>()", dtoDescriptor.EntityName, dtoDescriptor.DTOName);
            cInfo.CtorInstructions.Add(mapFromEntity);

            foreach (var p in dtoDescriptor.Properties) {
                // Names that are equal ignoring case are skipped and left to the mapper's matching
                // by name. For example, PropertyName Code with EntityPropertyName CustomerCode
                // gives .ForMember(dto => dto.Code, expr => expr.MapFrom(entity =>
                // entity.CustomerCode)).
                if (string.Equals(p.PropertyName.ToLower(), p.EntityPropertyName.ToLower(), System.StringComparison.InvariantCultureIgnoreCase))
                    continue;
                var mapInstruction = string.Format("\t.ForMember(dto => dto.{0}, expr => expr.MapFrom(entity => entity.{1}))", p.PropertyName, p.EntityPropertyName);
                cInfo.CtorInstructions.Add(mapInstruction);
            }

            foreach (var r in dtoDescriptor.Relations) {
                string mapInstruction;
                var relatedDto = r.RelatedDTO;
                // Two value-object DTOs, matched by exact DTO name, get resolver-based members and
                // skip the generic handling below. AttributiEstesiValoriDTO fills
                // dto.ExtensionData through ExtensionInfoResolver, and StatoAttualeDTO resolves
                // the DTO navigation property from the entity's navigation property.
                if (relatedDto.DTOType == EmbeddedDTOTypeEnum.ValueObject) {
                    // mapping speciali per ValueObject
                    if (string.Equals("AttributiEstesiValoriDTO", relatedDto.DTOName)) {
                        mapInstruction = string.Format("\t.ForMember(dto => dto.ExtensionData, expr => expr.ResolveUsing<ExtensionInfoResolver>())");
                        cInfo.CtorInstructions.Add(mapInstruction);
                        continue;
                    }
                    if (string.Equals("StatoAttualeDTO", relatedDto.DTOName)) {
                        mapInstruction = string.Format("\t.ForMember(dto => dto.{0}, expr => expr.ResolveUsing<StatoAttualeDTOResolver, StatoAttualeCO>(entity => entity.{1}))",
                            r.DTOPrincipalNavigationPropertyName, r.EntityPrincipalNavigationPropertyName);
                        cInfo.CtorInstructions.Add(mapInstruction);
                        continue;
                    }
                }

                // se la relazione gestisce lo STESSO NAME PNPN sulle due classi, passo sotto
                if (string.Equals(r.DTOPrincipalNavigationPropertyName.ToLower(), r.EntityPrincipalNavigationPropertyName.ToLower(), System.StringComparison.InvariantCultureIgnoreCase))
                    continue;

                mapInstruction = string.Format("\t.ForMember(dto => dto.{0}, expr => expr.MapFrom(entity => entity.{1}))", r.DTOPrincipalNavigationPropertyName, r.EntityPrincipalNavigationPropertyName);
                cInfo.CtorInstructions.Add(mapInstruction);
            }
            // Ends the CreateMap chain. When no ForMember line was added, the semicolon lands on
            // the declaration line itself.
            AddSemicolon(cInfo.CtorInstructions);

            // The hook receives toDto only after the statement is complete, so custom rules extend
            // the same map.
            cInfo.CtorInstructions.Add("CustomMappings(toDto);");
        }

        private static void AddDtoToEntityMapping(ConstructorInfo cInfo, IDTODescriptor dtoDescriptor) {
            if (cInfo == null) throw new System.ArgumentNullException("cInfo");

            // The empty string emits a blank line that separates the two blocks in the generated
            // constructor.
            cInfo.CtorInstructions.Add("");
            cInfo.CtorInstructions.Add("// DTO => Entity");
            var toEntity = string.Format("IMappingExpression<{0}, {1}> toEntity = toDto.ReverseMap()", dtoDescriptor.DTOName, dtoDescriptor.EntityName);
            cInfo.CtorInstructions.Add(toEntity);
            // BeforeMap casts the destination to IEntityWithMappingCapabilities and sets
            // IsInMapping to true for the DTO-to-entity map. The AfterMap block added at the end
            // sets it back to false.
            cInfo.CtorInstructions.Add("\t.BeforeMap((dto, entity) => ((IEntityWithMappingCapabilities)entity).IsInMapping = true)");

            foreach (var p in dtoDescriptor.Properties) {
                if (string.Equals(p.PropertyName.ToLower(), p.EntityPropertyName.ToLower(), System.StringComparison.InvariantCultureIgnoreCase))
                    continue;
                var mapInstruction = string.Format("\t.ForMember(entity => entity.{0}, expr => expr.MapFrom(dto => dto.{1}))", p.EntityPropertyName, p.PropertyName);
                cInfo.CtorInstructions.Add(mapInstruction);
            }

            foreach (var r in dtoDescriptor.Relations) {
                var relationDescriptor = r.GetEntityRelationDescriptor();
                // Each relation must resolve to an entity relation descriptor. If it does not,
                // generation stops with an InvalidOperationException naming both entities and the
                // entity navigation property.
                if (relationDescriptor == null)
                    throw new System.InvalidOperationException(string.Format("Relazione {0} -> {1} di nome {2} non trovata", r.PrincipalDTO.EntityName, r.RelatedDTO.EntityName, r.EntityPrincipalNavigationPropertyName));

                string mapInstruction = null;
                // Relations that are neither external nor single-multiplicity get a generated
                // nested resolver class and are mapped through it from the DTO navigation property
                // as IEnumerable<IDTO>. Every other relation falls through to the value-object
                // special cases and the name comparison, as in the forward block.
                if (!r.IsExternal && !relationDescriptor.IsSingleMultiplicity()) {
                    //non gestiamo le select esterne
                    var classInfo = CreateResolverClass(relationDescriptor);
                    mapInstruction = string.Format("\t.ForMember(entity => entity.{0}, expr => expr.ResolveUsing<{1}, IEnumerable<IDTO>>(src => src.{2}))",
                        r.EntityPrincipalNavigationPropertyName, classInfo.Name, r.DTOPrincipalNavigationPropertyName);

                    cInfo.Class.AddNestedClass(classInfo);
                    cInfo.CtorInstructions.Add(mapInstruction);
                } else {
                    var relatedDto = r.RelatedDTO;
                    if (relatedDto.DTOType == EmbeddedDTOTypeEnum.ValueObject) {
                        // mapping speciali per ValueObject
                        if (string.Equals("AttributiEstesiValoriDTO", relatedDto.DTOName)) {
                            mapInstruction = string.Format("\t.ForMember(entity => entity.{0}, expr => expr.ResolveUsing<AttributiEstesiValoriCOResolver>())", r.EntityPrincipalNavigationPropertyName);
                            cInfo.CtorInstructions.Add(mapInstruction);
                            continue;
                        }
                        if (string.Equals("StatoAttualeDTO", relatedDto.DTOName)) {
                            // Argument {0} is the DTO navigation name and {1} is the entity one,
                            // so the placeholders appear in reverse order in the text.
                            mapInstruction = string.Format("\t.ForMember(entity => entity.{1}, expr => expr.ResolveUsing<StatoAttualeCOResolver, StatoAttualeDTO>(dto => dto.{0}))",
                                r.DTOPrincipalNavigationPropertyName, r.EntityPrincipalNavigationPropertyName);
                            cInfo.CtorInstructions.Add(mapInstruction);
                            continue;
                        }
                    }

                    // se la relazione gestisce lo STESSO NAME PNPN sulle due classi, passo sotto
                    if (string.Equals(r.DTOPrincipalNavigationPropertyName.ToLower(), r.EntityPrincipalNavigationPropertyName.ToLower(), System.StringComparison.InvariantCultureIgnoreCase))
                        continue;

                    mapInstruction = string.Format("\t.ForMember(entity => entity.{0}, expr => expr.MapFrom(dto => dto.{1}))", r.EntityPrincipalNavigationPropertyName, r.DTOPrincipalNavigationPropertyName);
                    cInfo.CtorInstructions.Add(mapInstruction);
                }
            }
            // Closes the ReverseMap chain, which always holds at least the declaration and the
            // BeforeMap line.
            AddSemicolon(cInfo.CtorInstructions);


            cInfo.CtorInstructions.Add("CustomMappings(toEntity);");
            // AfterMap is emitted as a separate statement after CustomMappings. It clears
            // IsInMapping first and then calls UpdateExternalRelations with the DTO and the
            // entity.
            cInfo.CtorInstructions.Add("toEntity.AfterMap((dto, entity) =>");
            cInfo.CtorInstructions.Add("{");
            cInfo.CtorInstructions.Add("\t((IEntityWithMappingCapabilities)entity).IsInMapping = false;");
            cInfo.CtorInstructions.Add("\tUpdateExternalRelations(dto, entity);");
            cInfo.CtorInstructions.Add("});");
        }

        private static void AddSemicolon(IList<string> instructions) {
            if (instructions == null) throw new System.ArgumentNullException("instructions");
            // An empty list is left unchanged. Otherwise only the last line is rewritten, so ["x =
            // a()", "\t.B()"] becomes ["x = a()", "\t.B();"].
            if (!instructions.Any()) return;
            var lastPos = instructions.Count - 1;
            var lastInstructions = instructions[lastPos];
            instructions[lastPos] = string.Format("{0};", lastInstructions);
        }

        /// <summary>
        /// Builds a private, non-partial nested class named after the dependent entity's class-set
        /// name. For example, set name Items with entity Item gives ItemsResolver deriving
        /// BaseEntitySetResolver&lt;Items, Item&gt;. No members are added to the class here.
        /// </summary>
        private static ClassInfo CreateResolverClass(IRelationDescriptor relation) {
            if (relation == null) throw new System.ArgumentNullException("relation");
            var ci = new ClassInfo {
                IsStatic = false,
                AccessModifier = AccessModifier.Private,
                IsPartial = false,
                IsCustom = false,
            };
            var dependentEntity = relation.DependentEntityDescriptor;
            var SubTypepedEntityName = dependentEntity.EntityName;
            var className = dependentEntity.GetClassSetName();
            ci.Name = string.Format("{0}Resolver", className);
            ci.BaseClass = string.Format("BaseEntitySetResolver<{0}, {1}>", className, SubTypepedEntityName);
            return ci;
        }
    }
}
