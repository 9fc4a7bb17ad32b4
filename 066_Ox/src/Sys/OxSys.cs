using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Sys.OxComponentModel;
using System.Xml.Serialization;

namespace Ox.Sys
{
    /// <summary>
    /// Objet de base de la bibliothèque.
    /// </summary>
    [Serializable]
    [UnauthorizedRegistrationMessage]
    [SoapType(IncludeInSchema = false)]
    [XmlType(IncludeInSchema = false)]
    [NoRegisterType]
    public class OxObject : PRISATROObject
    {
        /// <summary>
        /// Not registered in the factory, excluded from XML and SOAP schemas.
        /// </summary>
        public OxObject()
        {
        }
    }

    namespace OxComponentModel
    {
        /// <summary>
        /// Indique que la classe ou l'espace de noms ne peut pas être enregistré dans la fabrique.
        /// </summary>
        [AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct, AllowMultiple = false)]
        public sealed class UnauthorizedRegistrationMessageAttribute : OxBaseAttribute
        {
            /// <summary>
            /// Target types cannot be registered in the factory.
            /// </summary>
            public UnauthorizedRegistrationMessageAttribute()
            {
                
            }
        }
    }
}
