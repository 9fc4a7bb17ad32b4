// Written from the callers in this part (the original file is missing): the marks that keep a
// type out of the class registry or let an assembly register its classes by itself.
using System;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    /// <summary>The marked type is never registered in the class registry.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Interface, AllowMultiple = false, Inherited = false)]
    public sealed class NoRegisterTypeAttribute : PRISATROBaseAttribute
    {
    }

    /// <summary>Whether the types of the assembly register themselves when it is loaded.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
    public sealed class AutoRegisterClassAttribute : PRISATROBaseAttribute
    {
        private readonly bool autoRegisterClass;

        public AutoRegisterClassAttribute(bool autoRegisterClass)
        {
            this.autoRegisterClass = autoRegisterClass;
        }

        public AutoRegisterClassAttribute()
            : this(true)
        {
        }

        public bool AutoRegisterClass { get { return autoRegisterClass; } }
    }

    /// <summary>Arguments of the creation of an instance by the class registry.</summary>
    public class INewInstanceRefClassArgs : PRISATROEventArgs
    {
        private readonly ClassRegistery.IITCInfosClass infosClass;
        private readonly IITCParamRef paramRef;

        public INewInstanceRefClassArgs(ClassRegistery.IITCInfosClass infosClass, IITCParamRef paramRef)
        {
            this.infosClass = infosClass;
            this.paramRef = paramRef;
        }

        public ClassRegistery.IITCInfosClass InfosClass { get { return infosClass; } }

        public IITCParamRef ParamRef { get { return paramRef; } }
    }
}
