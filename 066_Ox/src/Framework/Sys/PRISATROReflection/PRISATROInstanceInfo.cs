using System;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;
using System.Reflection;
using System.ComponentModel;
using System.Diagnostics;

namespace Ox.Framework.Sys.PRISATROReflection
{
    /// <summary>Classe générique 2 minimum permettant de définir les informations des instances runtimes
    /// - Libellée
    /// - Description
    /// </summary>
    /// <remarks>
    /// Cette classe sera utilisée via génération pour fournir des informations sur des classes du framework runtime. 
    /// Elle servira aussi de base pour effectuer des générations SQL sur des SGBD supportés par le runtime.
    /// Elle pourra ainsi grandement participer aux générations de code automatisées grace à l'utilisation d'attributs spécialisés.
    /// </remarks>
    [Serializable]
    [DebuggerDisplay("Name={Name}; AboutType={AboutType}")]
    public class PRISATROInstanceInfo : PRISATROObject, IITCInstanceInfo
    {
        #region constructors
        /// <summary>
        /// Constructeur 3 données
        /// </summary>
        /// <param name="name">Nom de l'instance</param>
        /// <param name="caption">Libellé de l'instance (peut être null)</param>
        /// <param name="description">Description de l'instance (peut être null)</param>
        public PRISATROInstanceInfo(String name, String caption, String description)
        {
            // A null caption or description is filled lazily from attributes on first read.
            this.name = name;
            this.caption = caption;
            this.description = description;
            // With no member given, the info describes its own runtime type.
            _AboutMember = this.GetType();
        }
        /// <summary>
        /// Constructeur 0 données
        /// </summary>
        public PRISATROInstanceInfo()
        {
            _AboutMember = this.GetType();
        }
        /// <summary>
        /// Constructeur 1 argument de type MemberInfo
        /// </summary>
        /// <param name="_AboutType">Membre d'information</param>
        public PRISATROInstanceInfo(MemberInfo _AboutType)
        {
            if (_AboutType == null)
                throw new PRISATROArgNullException("_AboutType");
            _AboutMember = _AboutType;
        }

        /// <summary>
        /// Describes the runtime type of the instance, not the instance itself.
        /// </summary>
        public PRISATROInstanceInfo(object instance)
        {
            if (instance == null)
                throw new PRISATROArgNullException("instance");
            _AboutMember = instance.GetType();
        }

        #endregion constructors

        #region publics properties
        /// <summary>Retourne le membre (instance runtime)</summary>
        /// <returns>MemberInfo : Le membre décrit</returns>
        public MemberInfo AboutMember { get { return _AboutMember; } }

        private String name;
        /// <summary>Le nom de l'instance runtime.
        /// <remarks>Si le nom n'est pas défini l'instance runtime retournera son type</remarks>
        /// </summary>
        public virtual String Name
        {
            get 
            { 
                // Cached after the first read, so later changes to the member are not seen. Null
                // means "not yet computed".
                if (name == null)
                    name = _AboutMember.Name;
                return name; 
            }
        }

        private String description;
        /// <summary>La description de l'instance runtime.
        /// <remarks>si la description n'est pas défini description sera vide.
        /// </remarks>
        /// </summary>
        public virtual String Description 
        {
            get 
            {
                // Falls back to an empty string, so this getter does not return null, and the
                // empty result is cached.
                if (description == null)
                    description = _AboutMember.GetDescription<MemberInfo>(String.Empty, true);
                return description; 
            }
        }
        
        private String caption;
        public virtual String Caption 
        {
            get
            {
                // When there is no DisplayNameAttribute, the caption is an empty string, not Name.
                if (caption == null)
                {
                    DisplayNameAttribute attDisplayName = _AboutMember.GetCustomAttributesNotAllowMultiple<DisplayNameAttribute, MemberInfo>();
                    if (attDisplayName != null)
                        caption = attDisplayName.DisplayName;
                    else
                        caption = String.Empty;
                }
                return caption;
            }
        }

        private MemberInfo _AboutMember;
        #endregion publics properties

    }
}
