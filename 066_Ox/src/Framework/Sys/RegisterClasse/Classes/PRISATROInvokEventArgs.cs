/*
 * Event arguments that carry a registered class description, optionally with an object, plus the
 * two attributes that declare registrations. One is placed on a class and registers that class;
 * the other is placed on an assembly and registers a named type. Each attribute's NewInfosClass
 * builds a _PRISATROInfosClass from its NameRef, Titre and Commentaire.
 */
using System;

using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    /// <summary>
    /// Représente les arguments 
    /// </summary>
    public class PRISATROInvokEventArgs : PRISATRORefClassEventArgs
    {
        private object FObjectInvok;

        public PRISATROInvokEventArgs(PRISATROInfosClass _RefClass, object obj)
            : base(_RefClass)
        {
            this.FObjectInvok = obj;
        }

        /// <summary>
        /// ObjetInvok stays null with this overload.
        /// </summary>
        public PRISATROInvokEventArgs(PRISATROInfosClass _RefClass)
            : this(_RefClass, null)
        { }

        public object ObjetInvok
        {
            get
            {
                return this.FObjectInvok;
            }
        }
    }

    public class PRISATRORefClassEventArgs : PRISATROEventArgs
    {
        private PRISATROInfosClass FInfosRefClass;

        /// <summary>
        /// A null description throws ArgumentNullException, so InfosRefClass is never null.
        /// </summary>
        public PRISATRORefClassEventArgs(PRISATROInfosClass _RefClass)
        {
            if (_RefClass != null)
                this.FInfosRefClass = _RefClass;
            else
                throw new ArgumentNullException();
        }

        public PRISATROInfosClass InfosRefClass
        {
            get
            {
                return this.FInfosRefClass;
            }
        }
    }

    /// <summary>
    /// Inherited=false means a subclass does not receive its base class's registration.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true,Inherited=false)]
    public class RegisterInfosClassAttribute : InfosRegisterClassAttribute
    {
        public RegisterInfosClassAttribute(int _Code) : base(_Code) { }
        public RegisterInfosClassAttribute(System.String _NameRef) : base(_NameRef) { }
        /// <summary>
        /// Registers the decorated type itself; an abstract or non-class type fails in the
        /// PRISATROInfosClass constructor.
        /// </summary>
        public override PRISATROInfosClass NewInfosClass(Type type)
        {
            return new _PRISATROInfosClass(this.NameRef, this.Titre, this.Commentaire, type);
        }
    }

    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true, Inherited = false)]
    public class RegisterClassInAssemblyAttribute : InfosRegisterClassAttribute
    {
        Type typeClassRef;

        /// <summary>
        /// Ignores the type argument, which is null when read from an assembly, and registers
        /// TypeClassRef instead.
        /// </summary>
        public override PRISATROInfosClass NewInfosClass(Type type)
        {
            return new _PRISATROInfosClass(base.NameRef, this.Titre, this.Commentaire, typeClassRef);
        }

        public Type TypeClassRef
        {
            get { return typeClassRef; }
        }

        private void ValideClass(Type _TypeClassRef)
        {
            if (ClassUtils.Assigned(_TypeClassRef))
                this.typeClassRef = _TypeClassRef;
            else
                throw new PRISATROArgNullException("_TypeClassRef");
        }

        public RegisterClassInAssemblyAttribute(Type TypeClass, int _Code) : base(_Code) { ValideClass(TypeClass); }
        /// <summary>
        /// Without an explicit name or code, the type's full name, e.g. "Ns.Client", becomes
        /// NameRef.
        /// </summary>
        public RegisterClassInAssemblyAttribute(Type TypeClass) : base(TypeClass.FullName) { ValideClass(TypeClass); }
        public RegisterClassInAssemblyAttribute(Type TypeClass, System.String _NameRef) : base(_NameRef) { ValideClass(TypeClass); }
    }
}
