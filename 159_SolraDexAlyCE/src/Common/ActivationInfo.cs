using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// Names a class to create by reflection: its full name and the assembly that holds it.
    /// </summary>
    [DataContract(IsReference = true)]
    public class ActivationInfo : IActivationInfo
    {
        public ActivationInfo(string fullClassName, string assemblyName)
        {
            FullClassName = fullClassName;
            AssemblyName = assemblyName;
        }

        public ActivationInfo(Type type)
            : this(type.FullName, type.Assembly.GetName().Name)
        {
        }

        [DataMember]
        public string FullClassName { get; set; }

        [DataMember]
        public string AssemblyName { get; set; }

        /// <summary>
        /// The part of FullClassName after its last dot.
        /// </summary>
        public string ClassName
        {
            get { return Split(FullClassName).Item2; }
            set { FullClassName = string.IsNullOrEmpty(Namespace) ? value : Namespace + "." + value; }
        }

        /// <summary>
        /// The part of FullClassName before its last dot.
        /// </summary>
        public string Namespace
        {
            get { return Split(FullClassName).Item1; }
            set { FullClassName = string.IsNullOrEmpty(value) ? ClassName : value + "." + ClassName; }
        }

        public Type ResolveType()
        {
            return FactoryBase.ResolveAssembly(AssemblyName, true).GetType(FullClassName, true);
        }

        public override string ToString()
        {
            return string.Format("{0}, {1}", FullClassName, AssemblyName);
        }

        private static Tuple<string, string> Split(string fullClassName)
        {
            if (string.IsNullOrEmpty(fullClassName)) return Tuple.Create(string.Empty, string.Empty);
            var dot = fullClassName.LastIndexOf('.');
            return dot < 0
                ? Tuple.Create(string.Empty, fullClassName)
                : Tuple.Create(fullClassName.Substring(0, dot), fullClassName.Substring(dot + 1));
        }
    }
}
