/*
 * Describes one registered class: a case-insensitive reference name, display text, a description
 * and the Type. The type is checked at construction, so only concrete classes without
 * NoRegisterType can be described. Registration attributes create it through the sealed
 * _PRISATROInfosClass, and an internal setter marks it global. Module information about the type's
 * assembly is looked up on first access. Instances are created from TypeClass through
 * _ClassUtils.NewInstance, and the generic overloads check the requested type first.
 */
#region using

using System;
using System.ComponentModel;
using System.Globalization;
using Ox.Framework.Sys.ClassRegistery;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.Module.Attributes;
using Ox.Framework.Sys.Utils;

#endregion

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    /// <summary>
    /// Concrete class built by the registration attributes, since PRISATROInfosClass is abstract.
    /// </summary>
    [Serializable]
    internal sealed class _PRISATROInfosClass : PRISATROInfosClass
    {
        /// <summary>
        /// Forwards to the base constructor, which validates the type; this is the type that
        /// NewInfosClass returns.
        /// </summary>
        public _PRISATROInfosClass(string _NameRef, string _Text, string _Description, Type _TypeClass)
            : base(_NameRef, _Text, _Description, _TypeClass)
        { }

        public _PRISATROInfosClass(string _NameRef, Type _TypeClass)
            : base(_NameRef, _TypeClass)
        { }
    }

    [Serializable, NoRegisterType]
    [System.Diagnostics.DebuggerDisplay("NameRef = {NameRef};Description = {Description}")]
    public abstract class PRISATROInfosClass : PRISATROIdentifInstanceComparer<System.String, IITCInfosClass>, IITCInfosClass
    {
        #region Constante
        /// <summary>
        /// Message texts for a missing reference name, a null type and a non-class type.
        /// </summary>
        public const System.String NameRefEmpty = "NameRef non renseigné";
        public const System.String NameRefEmptyMessage = "Impossible de référence une classe sans un nom de référence";

        public const System.String TypeNull = "Type de class à NULL";
        public const System.String TypeNullMessage = "Impossible de référencer un type NULL";

        public const System.String TypeNoClass = "Type non autorisé au référencement";
        public const System.String TypeNoClassM = "Impossible de référencer un type non Class";
        #endregion
        #region Attributs internes

        private System.String text;
        private System.String description;
        private Type typeClass;
        private PRISATROInfosModule infosModule = null;
        private bool isGlobalRefClass = false;
        #endregion

        #region Methodes Public

        /// <summary>
        /// When ClassIs rejects T against TypeClass, throws NotClassIsInfosClassException naming
        /// both types; otherwise casts the untyped instance to T.
        /// </summary>
        public T NewInstance<T>()
        {
            if (typeof(T).ClassIs(TypeClass))
                return (T)this.NewInstance();
            throw new NotClassIsInfosClassException(typeof(T).Name + " -->" + typeClass.Name);
        }

        public T NewInstance<T>(object param)
        {
            if (typeof(T).ClassIs(TypeClass))
                return (T)this.NewInstance(param);
            throw new NotClassIsInfosClassException(typeof(T).Name + " -->" + typeClass.Name);
        }

        /// <summary>
        /// Virtual, so the generic NewInstance&lt;T&gt;() also goes through an override.
        /// </summary>
        public virtual object NewInstance()
        {
            return _ClassUtils.NewInstance(TypeClass, false);
        }

        public object NewInstance(object obj)
        {
            throw new PRISATRONotImplementedException("Obsolete");
        }

        /// <summary>
        /// Rejects null, empty and whitespace-only names such as "  " with
        /// PRISATROArgumentException.
        /// </summary>
        public static void CheckNameRef(System.String refname)
        {
            if (_STRUtils.IsNullOrWhiteSpace(refname))
                throw new PRISATROArgumentException("refname not defined");
        }

        /// <summary>
        /// Runs the same CheckType rules as the constructor without building an instance; with
        /// throwError false, any failure becomes a false result.
        /// </summary>
        public bool ChecTypeRef(Type refType, bool throwError)
        {
            try
            {
                CheckType(refType);
                return true;
            }
            catch (System.Exception ex)
            {
                if (throwError)
                    throw ex;
                else return false;
            }
        }

        /// <summary>
        /// Compares only the short type name, ignoring case under the current culture, so two types
        /// named Client in different namespaces count as equal.
        /// </summary>
        private bool EqualTypeRef(PRISATROInfosClass obj)
        {
            return System.String.Compare(obj.typeClass.Name, typeClass.Name, true, CultureInfo.CurrentCulture) == 0;
        }

        /// <summary>
        /// Trims both names before a case-insensitive compare, so " Client" and "CLIENT" match.
        /// </summary>
        private bool EqualNameRef(PRISATROInfosClass obj)
        {
            return System.String.Compare(obj.NameRef.Trim(), NameRef.Trim(), true, CultureInfo.CurrentCulture) == 0;
        }
        #endregion

        #region Properties Public--------------------------------------------------------------------------------

        /// <summary>
        /// Stored as the base class Id, which the constructor pairs with an invariant-culture,
        /// case-insensitive comparer.
        /// </summary>
        [Browsable(true), Description("Nom de la référence de la classe enregistrée.")]
        public string NameRef
        {
            get
            {
                return Id;
            }
        }
        
        [Browsable(true), Description("Nom de la classe enregistrée.")]
        public string Text
        {
            get { return text; }
            protected set { text = value; }
        }

        [Browsable(true), Description("Description de la classe enregistrée.")]
        public System.String Description
        {
            get { return description; }
            protected set { description = value; }
        }

        [Browsable(false)]
        public PRISATROInfosModule InfosModule
        {
            get
            {
                // Built lazily from the type's assembly; an assembly without module information
                // gets Guid.Empty and PRISATRODllType.Unknow.
                if (infosModule == null)
                {
                    ModuleInfosAttribute mia = ModuleInfosControleur.GetInfosModule(typeClass.Assembly);
                    if (mia == null)
                        infosModule = new PRISATROInfosModule(Guid.Empty, PRISATRODllType.Unknow, typeClass.Assembly);
                    else
                        infosModule = new PRISATROInfosModule(mia.Guid, mia.DllType, typeClass.Assembly);
                }
                return infosModule;
            }
        }

        /// <summary>
        /// Read-only to callers; only internal code changes it, through _IsGlobalRefClass.
        /// </summary>
        [Browsable(true), Description("Détermine si la référence est globale c'est à dire dans le cache de l'application.")]
        public bool IsGlobalRefClass
        {
            get { return isGlobalRefClass; }
        }
        #endregion

        #region Properties LECTURE SEULE -------------------------------------------------------------------------------
        [Browsable(false)]
        public Type TypeClass
        {
            get { return typeClass; }
        }
        #endregion

        /// <summary>
        /// Accepts only non-abstract classes. Null, interfaces, structs and abstract classes throw,
        /// and a class carrying NoRegisterType directly (inherit false) throws
        /// UnauthorizedRegisterTypeException. For example, an abstract base class fails with
        /// InvalidTypeInfosClassException before the attribute is checked.
        /// </summary>
        protected virtual void CheckType(Type t)
        {
            if (t == null)
                throw new PRISATROArgNullException("t");
            else
            {
                if (t.IsClass && !t.IsAbstract)
                {
                    if (t.GetCustomAttributes(typeof(NoRegisterTypeAttribute), false).Length > 0)
                        throw new UnauthorizedRegisterTypeException(t.GetType().FullName);
                }
                else throw new InvalidTypeInfosClassException(t.FullName + "is not instantiable type");
            }
        }

        internal bool _IsGlobalRefClass
        {
            get { return isGlobalRefClass; }
            set { isGlobalRefClass = value; }
        }


        /// <summary>
        /// Text and Description stay null with this overload.
        /// </summary>
        protected PRISATROInfosClass(System.String nameRef, System.Type type)
            : this(nameRef, null, null, type) { }

        /// <summary>
        /// CheckType is virtual and runs at the end of this constructor, so an override executes
        /// before any derived constructor body and sees only the base fields set; a rejected type
        /// makes construction throw.
        /// </summary>
        protected PRISATROInfosClass(System.String nameref, System.String _Text, System.String _Description, System.Type _TypeClass) :
            base(nameref, StringComparerCached.InsensitiveStringComparerInvariantCulture, false)
        {
            this.text = _Text;
            this.description = _Description;
            this.typeClass = _TypeClass;
            CheckType(typeClass);
        }
        #region IITCInfosClass Membres

        IITCInfosModule IITCInfosClass.InfosModule
        {
            // The explicit interface returns the public InfosModule, which fills the field on
            // first read.
            get { return InfosModule; }
        }
        #endregion
    }
}
