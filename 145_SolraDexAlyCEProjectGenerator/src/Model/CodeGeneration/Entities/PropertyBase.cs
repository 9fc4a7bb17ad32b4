using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Base of every generated property. The get and set accessors are written with their own
    ///     modifier only when it is more restrictive than the property's.
    /// </summary>
    public abstract class PropertyBase : IProperty, IAttributeAware, IDocumentationAware
    {
        private AccessModifier? _getAccessModifier;
        private AccessModifier? _setAccessModifier;

        protected PropertyBase()
        {
            Attributes = new HashSet<string>();
        }

        public string Name { get; set; }
        public string Type { get; set; }
        public AccessModifier AccessModifier { get; set; }

        public AccessModifier GetAccessModifier
        {
            get { return _getAccessModifier ?? AccessModifier; }
            set { _getAccessModifier = value; }
        }

        public AccessModifier SetAccessModifier
        {
            get { return _setAccessModifier ?? AccessModifier; }
            set { _setAccessModifier = value; }
        }

        public bool IsStatic { get; set; }
        public bool IsVirtual { get; set; }
        public bool IsOverride { get; set; }
        public ICollection<string> Attributes { get; private set; }
        public IDocumentation Documentation { get; set; }

        /// <summary>
        ///     Whether the type of the property can hold null (a reference type or Nullable).
        /// </summary>
        public bool IsNullableType { get; set; }

        /// <summary>
        ///     The class the property was added to.
        /// </summary>
        public BaseClassInfo Owner { get; internal set; }
    }
}
