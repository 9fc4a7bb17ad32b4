// Written from the callers in this part (the original file is missing): the operation kinds and
// group ids that the contract attributes take, and the attributes that name the address key of a
// contract in the SOAP and REST address tables.
using System;

namespace Ox.Sys.JalsaLio.Contracts.Rules
{
    /// <summary>The kind of an operation (the second number of MelneLinMethodInfos).</summary>
    public static class OxOpType
    {
        public const int Get = 0;
        public const int Edit = 1;
        public const int Add = 2;
        public const int Delete = 3;
    }

    /// <summary>The groups of rights of the contracts (the number of MelneLinInfos).</summary>
    public static class OxServiceClassesIds
    {
        public const int ProductServices = 15;
        public const int OptionValuesServices = ProductServices;
        public const int OrderServices = 27;
    }

    /// <summary>The common part of the address attributes of a contract.</summary>
    public abstract class _WSURLAttribute : OxBaseAttribute
    {
        private readonly Type typeOfProvider;
        private readonly string rootName;
        private readonly string name;

        protected _WSURLAttribute(Type typeOfProvider, string rootName, string name)
        {
            this.typeOfProvider = typeOfProvider;
            this.rootName = rootName;
            this.name = name;
        }

        /// <summary>The IOxProxySRProvider class that holds the address tables.</summary>
        public Type TypeOfProvider { get { return typeOfProvider; } }

        /// <summary>The key of the root address in the table (null: "Root").</summary>
        public string RootName { get { return rootName ?? "Root"; } }

        /// <summary>The key of the address of the contract in the table.</summary>
        public string Name { get { return name; } }
    }

    /// <summary>The key of the contract in the SOAP address table.</summary>
    [AttributeUsage(AttributeTargets.Interface, AllowMultiple = false)]
    public sealed class WSSOAPURLAttribute : _WSURLAttribute
    {
        public WSSOAPURLAttribute(Type typeOfProvider, string name) : base(typeOfProvider, null, name) { }

        public WSSOAPURLAttribute(Type typeOfProvider, string rootName, string name) : base(typeOfProvider, rootName, name) { }
    }

    /// <summary>The key of the contract in the REST address table.</summary>
    [AttributeUsage(AttributeTargets.Interface, AllowMultiple = false)]
    public sealed class WSRESTURLAttribute : _WSURLAttribute
    {
        public WSRESTURLAttribute(Type typeOfProvider, string name) : base(typeOfProvider, null, name) { }

        public WSRESTURLAttribute(Type typeOfProvider, string rootName, string name) : base(typeOfProvider, rootName, name) { }
    }
}
