using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     A generated class or interface with its members; adding a method or a constructor makes
    ///     this class its owner.
    /// </summary>
    public abstract class BaseClassInfo : IClass, IAttributeAware, IDocumentationAware
    {
        private readonly List<FieldBase> _fields = new List<FieldBase>();
        private readonly List<PropertyBase> _properties = new List<PropertyBase>();
        private readonly List<MethodInfo> _methods = new List<MethodInfo>();
        private readonly List<ConstructorInfo> _constructors = new List<ConstructorInfo>();
        private readonly List<ClassInfo> _nestedClasses = new List<ClassInfo>();
        private readonly List<EventInfo> _events = new List<EventInfo>();

        protected BaseClassInfo()
        {
            Attributes = new HashSet<string>();
        }

        public string Name { get; set; }
        public AccessModifier AccessModifier { get; set; }
        public string BaseClass { get; set; }
        public bool IsPartial { get; set; }
        public bool IsAbstract { get; set; }
        public bool IsStatic { get; set; }
        public bool IsNew { get; set; }
        public bool IsInterface { get; set; }

        /// <summary>
        ///     A custom class is written without #region blocks.
        /// </summary>
        public bool IsCustom { get; set; }

        public ICollection<string> Attributes { get; private set; }
        public IDocumentation Documentation { get; set; }

        public IEnumerable<FieldBase> Fields { get { return _fields; } }
        public IList<PropertyBase> Properties { get { return _properties; } }
        public IEnumerable<MethodInfo> MethodInfos { get { return _methods; } }
        public IEnumerable<ConstructorInfo> ConstructorInfos { get { return _constructors; } }
        public IEnumerable<ClassInfo> NestedClasses { get { return _nestedClasses; } }
        public IEnumerable<EventInfo> Events { get { return _events; } }

        public T AddField<T>(T field) where T : FieldBase
        {
            _fields.Add(field);
            return field;
        }

        public T AddProperty<T>(T property) where T : PropertyBase
        {
            property.Owner = this;
            _properties.Add(property);
            return property;
        }

        public bool RemoveProperty(PropertyBase property)
        {
            return _properties.Remove(property);
        }

        public T AddMethodInfo<T>(T method) where T : MethodInfo
        {
            method.Class = this;
            _methods.Add(method);
            return method;
        }

        public T AddCtorInfo<T>(T ctor) where T : ConstructorInfo
        {
            ctor.Class = this;
            _constructors.Add(ctor);
            return ctor;
        }

        public ClassInfo AddNestedClass(ClassInfo nested)
        {
            _nestedClasses.Add(nested);
            return nested;
        }

        public EventInfo AddEvent(EventInfo eventInfo)
        {
            _events.Add(eventInfo);
            return eventInfo;
        }
    }
}
