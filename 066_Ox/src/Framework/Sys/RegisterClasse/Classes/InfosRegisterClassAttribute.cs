/*
 * Base attribute that names a class registration and turns itself into a PRISATROInfosClass. The
 * registration controller reads these attributes from assemblies and from types, and IsMainClasse
 * decides whether the result goes to RegisterClassMainClass or RegisterClass.
 */
using System;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    /// <summary>
    /// Permet d'identifier une liste de classe de la dll.
    /// </summary>
    /// <remarks>
    /// Permet de retourner toute les classes supportées par la dll.
    /// </remarks>
    [AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = true)]
    [NoRegisterType] 
    public abstract class InfosRegisterClassAttribute : PRISATROBaseAttribute
    {
        string titre = string.Empty;
        string commentaire = string.Empty;
        bool isMainClasse = false;
        string nameRef;

        protected InfosRegisterClassAttribute(System.String _NameRef)
        {
            this.nameRef = _NameRef;
        }

        /// <summary>
        /// A numeric code becomes the reference name through int.ToString, so code 42 registers
        /// under the name "42".
        /// </summary>
        protected InfosRegisterClassAttribute(int _Code) : this(_Code.ToString()) {}

        /// <summary>
        /// Subclasses build the registration here; the controller passes null for assembly-level
        /// attributes and the decorated type for class-level ones.
        /// </summary>
        public abstract PRISATROInfosClass NewInfosClass(Type type);
        
        public bool IsMainClasse
        {
            get { return isMainClasse; }
            set { isMainClasse = value; }
        }

        public string NameRef
        {
            get { return nameRef; }
        }

        public string Titre
        {
            get { return titre; }
            set { titre = value; }
        }

        public string Commentaire
        {
            get { return commentaire; }
            set { commentaire = value; }
        }
    }
}
