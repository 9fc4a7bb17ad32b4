// Written from the callers in this part (the original file is missing): the attributes that
// describe the web-service contracts (assembly, service, method, virtual method and extra
// ids) and the reader of them.
using System;
using System.Collections.Generic;
using System.Reflection;

namespace Ox.Sys.JalsaLio.Contracts.Rules
{
    /// <summary>The common rules of a described element.</summary>
    public abstract class _MelneLinInfoAttribute : OxBaseAttribute
    {
        private string name;
        private bool enabledLog = true;

        /// <summary>The name of the element (its member name when not given).</summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public bool Public { get; set; }

        public bool AllAccess { get; set; }

        public bool EnabledLog
        {
            get { return enabledLog; }
            set { enabledLog = value; }
        }

        /// <summary>The version of the element; null takes the version of its container.</summary>
        public Version Version { get; protected set; }
    }

    /// <summary>The rules of an element that is a member (a contract or one of its methods).</summary>
    public abstract class _MelneLinMemberInfoAttribute : _MelneLinInfoAttribute
    {
        /// <summary>The member the attribute was read from.</summary>
        public MemberInfo MemberInfo { get; internal set; }
    }

    /// <summary>Marks an assembly that holds web-service contracts.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    public sealed class MelneLinAssemblyContratAttribute : _MelneLinInfoAttribute
    {
        public Assembly AssemblyContrat { get; internal set; }
    }

    /// <summary>A web-service contract and the id of its group of rights.</summary>
    [AttributeUsage(AttributeTargets.Interface, AllowMultiple = false)]
    public sealed class MelneLinInfosAttribute : _MelneLinMemberInfoAttribute
    {
        private readonly int oxGroupeId;

        public MelneLinInfosAttribute(int localId)
        {
            oxGroupeId = localId;
        }

        public int OxGroupeId { get { return oxGroupeId; } }
    }

    /// <summary>A method of a contract: its code and its operation in the group (OxId).</summary>
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = false)]
    public sealed class MelneLinMethodInfosAttribute : _MelneLinMemberInfoAttribute
    {
        private readonly int identifier;
        private readonly int oxId;

        public MelneLinMethodInfosAttribute(int localId, int orderId)
        {
            identifier = localId;
            oxId = orderId;
        }

        public int Identifier { get { return identifier; } }

        public int OxId { get { return oxId; } }

        /// <summary>Whether the method also answers to the ids of its OxIdWSMethodInfos attributes.</summary>
        public bool MultiOxId { get; set; }
    }

    /// <summary>Another name under which a method of the contract is called.</summary>
    [AttributeUsage(AttributeTargets.Interface, AllowMultiple = true)]
    public sealed class MelneLinVirtualMethodAttribute : _MelneLinInfoAttribute
    {
        private readonly int identifier;

        public MelneLinVirtualMethodAttribute(int localId, string localName)
        {
            identifier = localId;
            Name = localName;
        }

        /// <summary>The code of the method this name stands for.</summary>
        public int Identifier { get { return identifier; } }
    }

    /// <summary>An extra operation id that a method answers to.</summary>
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class OxIdWSMethodInfosAttribute : OxBaseAttribute
    {
        private readonly int oxId;

        public OxIdWSMethodInfosAttribute(int oxId)
        {
            this.oxId = oxId;
        }

        public int OxId { get { return oxId; } }
    }

    /// <summary>Reads the rules of the contracts from their attributes.</summary>
    public static class OxControlerWebServiceInfo
    {
        private static T[] Get<T>(ICustomAttributeProvider provider) where T : Attribute
        {
            object[] found = provider.GetCustomAttributes(typeof(T), false);
            T[] result = new T[found.Length];
            for (int i = 0; i < found.Length; i++)
                result[i] = (T)found[i];
            return result;
        }

        /// <summary>The contract rules of the assembly, or null when it holds no contract.</summary>
        public static MelneLinAssemblyContratAttribute GetWSAssemblyContract(Assembly assembly)
        {
            if (assembly == null)
                throw new ArgumentNullException("assembly");
            MelneLinAssemblyContratAttribute[] rules = Get<MelneLinAssemblyContratAttribute>(assembly);
            if (rules.Length == 0)
                return null;
            rules[0].AssemblyContrat = assembly;
            if (rules[0].Name == null)
                rules[0].Name = assembly.GetName().Name;
            return rules[0];
        }

        /// <summary>The contracts (interfaces) of the assembly.</summary>
        public static MelneLinInfosAttribute[] GetWebSericeInfos(Assembly assembly)
        {
            List<MelneLinInfosAttribute> list = new List<MelneLinInfosAttribute>();
            foreach (Type type in assembly.GetTypes())
            {
                if (!type.IsInterface)
                    continue;
                foreach (MelneLinInfosAttribute rule in Get<MelneLinInfosAttribute>(type))
                {
                    rule.MemberInfo = type;
                    if (rule.Name == null)
                        rule.Name = type.Name;
                    list.Add(rule);
                }
            }
            return list.ToArray();
        }

        /// <summary>The described methods of the contract.</summary>
        public static MelneLinMethodInfosAttribute[] GetWebServiceMethods(Type contract)
        {
            List<MelneLinMethodInfosAttribute> list = new List<MelneLinMethodInfosAttribute>();
            foreach (MethodInfo method in contract.GetMethods())
            {
                foreach (MelneLinMethodInfosAttribute rule in Get<MelneLinMethodInfosAttribute>(method))
                {
                    rule.MemberInfo = method;
                    if (rule.Name == null)
                        rule.Name = method.Name;
                    list.Add(rule);
                }
            }
            return list.ToArray();
        }

        public static MelneLinVirtualMethodAttribute[] GetWSVirtualMethod(Type contract)
        {
            return Get<MelneLinVirtualMethodAttribute>(contract);
        }

        public static OxIdWSMethodInfosAttribute[] GetIdWSMethodInfos(MethodInfo method)
        {
            return Get<OxIdWSMethodInfosAttribute>(method);
        }
    }
}
