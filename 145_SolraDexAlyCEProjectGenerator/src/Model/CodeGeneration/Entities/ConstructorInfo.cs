using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Constructor of a generated class; it takes the name of the class it is added to.
    /// </summary>
    public class ConstructorInfo : IAttributeAware
    {
        public ConstructorInfo()
        {
            Attributes = new HashSet<string>();
            Parameters = new List<Parameter>();
            PassToBaseConstructor = new List<Parameter>();
            CtorInstructions = new List<string>();
        }

        public AccessModifier AccessModifier { get; set; }
        public bool IsStatic { get; set; }
        public ICollection<Parameter> Parameters { get; private set; }

        /// <summary>
        ///     Parameters handed on to the base constructor, in order.
        /// </summary>
        public ICollection<Parameter> PassToBaseConstructor { get; private set; }

        public bool IsBaseConstructorCalled { get; set; }
        public IList<string> CtorInstructions { get; private set; }
        public ICollection<string> Attributes { get; private set; }

        public BaseClassInfo Class { get; internal set; }

        public string ClassName
        {
            get { return Class == null ? null : Class.Name; }
        }
    }

    /// <summary>
    ///     Entity constructor: it also assigns the property defaults.
    /// </summary>
    public class EntityConstructorInfo : ConstructorInfo
    {
        public EntityConstructorInfo()
        {
            Defaults = new List<PropertyDefault>();
        }

        public ICollection<PropertyDefault> Defaults { get; private set; }
    }
}
