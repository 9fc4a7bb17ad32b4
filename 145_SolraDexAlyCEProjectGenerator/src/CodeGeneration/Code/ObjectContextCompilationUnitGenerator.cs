/*
 * Generates the object context class from an EDMX model. The class is public and partial, named by
 * ObjectContextSettings.ClassName, derives from BaseAlyCEEvolutionContext, and is written to the
 * given file name and namespace. It holds a protected const ContainerName taken from the
 * conceptual model's container name. It has two public constructors, one taking a connection
 * string and one taking an EntityConnection, and each forwards its argument plus ContainerName to
 * the base constructor. It also gets a get/set property with a private backing field for each
 * entity set whose entity type has no base types.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    #region using

    using System;
    using System.Collections.Generic;
    using System.Data.EntityClient;
    using System.Linq;

    using SolraDex.AlyCE.EdmxGenerator;
    using SolraDex.AlyCE.ProjectGenerator.Config;
    using SolraDex.AlyCE.ProjectGenerator.Extension;
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

    #endregion

    #region Object Context Compilation Unit Generator

    public sealed class ObjectContextCompilationUnitGenerator : ICompilationUnitGenerator
    {
        #region Fields

        private readonly EDMXFile _edmx;
        private readonly string _fileName;
        private readonly string _namespace;

        #endregion

        #region Ctor

        /// <summary>
        /// Stores its arguments without checking them. The file name is used as given, so it must
        /// already include the path and extension.
        /// </summary>
        public ObjectContextCompilationUnitGenerator(EDMXFile edmx, string fileName, string @namespace)
        {
            _edmx = edmx;
            _fileName = fileName;
            _namespace = @namespace;
        }

        #endregion

        #region API

        public IEnumerable<CompilationUnit> Generate()
        {
            var compilationUnit = new CompilationUnit();
            compilationUnit.FileName = _fileName;
            compilationUnit.Namespace = _namespace;

            var classInfo = new ClassInfo();

            var containerNameFieldInfo = new FieldAssignmentInfo
            {
                AccessModifier = AccessModifier.Protected,
                Name = "ContainerName",
                Type = typeof(string).Name,
                IsConst = true,
                Value = _edmx.ConceptualModel.ContainerName.Quote()
            };

            // This parameter has only a Name and is never added to a constructor's own parameter
            // list. Passed to the base constructor, it emits the identifier ContainerName, which
            // refers to the const field declared above.
            var containerNameParameterInfo = new Parameter
            {
                Name = containerNameFieldInfo.Name
            };

            classInfo.AddField(containerNameFieldInfo);

            var connectionStringParameter = new Parameter
                                            {
                                                Name = "connectionString",
                                                Type = typeof(string).Name
                                            };

            var connectionParameter = new Parameter
                                      {
                                          Name = "connection",
                                          Type = typeof(EntityConnection).Name
                                      };

            // The object returned by AddCtorInfo is configured after it has been added, so the
            // setup depends on later changes to that returned object reaching the class.
            var ctorWithStringInfo = classInfo.AddCtorInfo(new ConstructorInfo());
            ctorWithStringInfo.AccessModifier = AccessModifier.Public;
            ctorWithStringInfo.Parameters.Add(connectionStringParameter);
            ctorWithStringInfo.IsBaseConstructorCalled = true;
            // The connection string comes first and the container name second, and the
            // EntityConnection constructor below uses the same order, so both map onto base
            // constructors that take the connection followed by the container name.
            ctorWithStringInfo.PassToBaseConstructor.AddRange(new[]
                                                              {
                                                                  connectionStringParameter,
                                                                  containerNameParameterInfo
                                                              });

            var ctorWithEntityConnectionInfo = classInfo.AddCtorInfo(new ConstructorInfo());
            ctorWithEntityConnectionInfo.AccessModifier = AccessModifier.Public;
            ctorWithEntityConnectionInfo.Parameters.Add(connectionParameter);
            ctorWithEntityConnectionInfo.IsBaseConstructorCalled = true;
            ctorWithEntityConnectionInfo.PassToBaseConstructor.AddRange(new[]
                                                                        {
                                                                            connectionParameter,
                                                                            containerNameParameterInfo
                                                                        });

            // The name, base class and modifiers are set last, on the same ClassInfo that already
            // holds the field and the constructors.
            classInfo.Name = ApplicationOptions.Edmx.ObjectContextSettings.ClassName;
            classInfo.BaseClass = "BaseAlyCEEvolutionContext";
            classInfo.IsPartial = true;
            classInfo.AccessModifier = AccessModifier.Public;

            // Only sets whose entity type has null or empty BaseTypes get a property. For example,
            // a set typed by an entity that derives from another entity is skipped.
            foreach (var entitySet in _edmx.ConceptualModel.EntitySets.Where(es => es.EntityType.BaseTypes == null || !es.EntityType.BaseTypes.Any()))
            {
                classInfo.AddProperty(BuildProperty(entitySet));
            }

            foreach (var usingElement in ApplicationOptions.Edmx.ObjectContextSettings.Usings)
            {
                compilationUnit.Usings.Add(usingElement.Name);
            }

            compilationUnit.AddClass(classInfo);
            return new[] { compilationUnit };
        }

        #endregion

        #region Support

        /// <summary>
        /// The property and its private backing field share the set's FullTypeName as their type.
        /// The backing field's name is derived from the set's Name through ToBackingFieldName.
        /// </summary>
        private static Property BuildProperty(ModelEntitySet modelAssociationSet)
        {
            var propertyInfo = new Property
            {
                GetAccessModifier = AccessModifier.Public,
                SetAccessModifier = AccessModifier.Public,
                Type = modelAssociationSet.FullTypeName,
                Name = modelAssociationSet.Name,
                BackingField = new FieldInfo
                                {
                                    AccessModifier = AccessModifier.Private,
                                    Type = modelAssociationSet.FullTypeName,
                                    Name = modelAssociationSet.Name.ToBackingFieldName()
                                }
            };
            return propertyInfo;
        }

        #endregion
    }

    #endregion
}
