/*
 * Models the generated Equals and GetHashCode overrides. EqualityMethod keeps the properties to
 * compare. The two key-based classes set the name, return type, public access and override flag.
 * The other four subclasses only choose the property list or differ by type alone. The two
 * Delegate classes pass an empty list, so they carry no properties to compare.
 */
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public abstract class EqualityMethod : MethodInfo
    {
        protected EqualityMethod(IEnumerable<PropertyBase> comparisonProperties)
        {
            ComparisonProperties = comparisonProperties;
        }

        public IEnumerable<PropertyBase> ComparisonProperties { get; private set; }
    }

    public class DelegateParentEqualsMethod : EqualsEntityKeyMethodInfo
    {
        public DelegateParentEqualsMethod()
            : base(Enumerable.Empty<PropertyBase>())
        {
        }
    }

    public class EqualsEntityKeyMethodInfo : EqualityMethod
    {
        public EqualsEntityKeyMethodInfo(IEnumerable<PropertyBase> comparisonProperties)
            : base(comparisonProperties)
        {
            AccessModifier = AccessModifier.Public;
            IsOverride = true;
            Name = "Equals";
            // typeof(bool).Name gives the CLR name, so ReturnType is "Boolean", not "bool";
            // likewise "Object" and "Int32" below.
            ReturnType = typeof (bool).Name;

            // Parameters is a HashSet whose Parameter equality is by Name alone, so a second
            // parameter named obj would be dropped.
            Parameters.Add(new Parameter {Name = "obj", Type = typeof (object).Name});
        }

        /// <summary>
        /// Class has an internal setter and starts null, so reading ClassName before it is assigned
        /// throws NullReferenceException.
        /// </summary>
        public string ClassName
        {
            get { return Class.Name; }
        }
    }

    public class EqualsEntityMethodInfo : EqualsEntityKeyMethodInfo
    {
        public EqualsEntityMethodInfo(IEnumerable<PropertyBase> comparisonProperties)
            : base(comparisonProperties)
        {
        }
    }

    public class DelegateParentGetHashCodeMethod : GetEntityKeyHashCodeMethod
    {
        public DelegateParentGetHashCodeMethod()
            : base(Enumerable.Empty<PropertyBase>())
        {
        }
    }

    public class GetEntityKeyHashCodeMethod : EqualityMethod
    {
        public GetEntityKeyHashCodeMethod(IEnumerable<PropertyBase> comparisonProperties)
            : base(comparisonProperties)
        {
            AccessModifier = AccessModifier.Public;
            IsOverride = true;
            Name = "GetHashCode";
            ReturnType = typeof (int).Name;
        }
    }

    public class GetEntityHashCodeMethod : GetEntityKeyHashCodeMethod
    {
        public GetEntityHashCodeMethod(IEnumerable<PropertyBase> comparisonProperties)
            : base(comparisonProperties)
        {
        }
    }
}
