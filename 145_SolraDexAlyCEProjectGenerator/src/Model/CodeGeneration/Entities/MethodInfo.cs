using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Method
    /// </summary>
    public class MethodInfo : IAttributeAware, IParameterAware, IDocumentationAware
    {
        public MethodInfo()
        {
            // Parameter equality uses only the name, so this set keeps at most one parameter per
            // name.
            Parameters = new HashSet<Parameter>();
            Attributes = new HashSet<string>();
        }

        /// <summary>
        ///     Name
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        ///     Access Modifier
        /// </summary>
        public AccessModifier AccessModifier { get; set; }

        /// <summary>
        ///     Method return value
        /// </summary>
        public string ReturnType { get; set; }

        /// <summary>
        ///     Method parameters
        /// </summary>
        public ICollection<Parameter> Parameters { get; private set; }

        /// <summary>
        ///     Indicates when method is override
        /// </summary>
        public bool IsOverride { get; set; }

        /// <summary>
        ///     String collection of all instructions in method.
        /// </summary>
        public virtual string MethodBody { get; set; }

        /// <summary>
        ///     Indicates if static
        /// </summary>
        public bool IsStatic { get; set; }

        /// <summary>
        ///     All attributes
        /// </summary>
        public ICollection<string> Attributes { get; private set; }

        public IDocumentation Documentation { get; set; }

        /// <summary>
        /// Class can be set only inside this assembly. It stays null until the method is attached,
        /// and members that read it fail before then.
        /// </summary>
        public BaseClassInfo Class { get; internal set; }
    }
}
