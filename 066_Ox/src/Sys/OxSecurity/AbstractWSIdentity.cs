using System;
using System.Security;
using System.Security.Permissions;
using Ox.Sys.JalsaLio.Contracts;
using System.ComponentModel;
using System.Diagnostics;
using Ox.Framework.Sys.Utils;

using NetAuthenticationStatus=Ox.Sys.Network.AuthenticationStatusCode;

namespace Ox.Sys.OxSecurity
{
    /// <summary>
    /// Type de base des identités fédérés les services Open-Entreprise
    /// 
    /// Pour le détail des propriétes de l'objet voir les attributs ou l'implémentations 
    /// wsSDK qui embarque le meme jeux d'attributs.
    /// </summary>
    [DebuggerDisplay("AccountId = {AccountId}; Status = {Status}")]
    [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
    public abstract class AbstractWSIdentity : OxObject, IWSIdentity, IWSIdentityContext
    {
        /// <summary>
        /// This field is bind only during session and should not be serialized
        /// </summary>
        [NonSerialized]
        private IWSDataContext context;

        /// <summary>
        /// Nom de la ressource sur laquelle a été connectés le compte
        /// </summary>
        public abstract string SiteName { get; }

        /// <summary>
        /// Session's Id créé lors de la connection
        /// </summary>
        public abstract string Token
        {
            // The getter asserts member-access reflection permission so callers reading the token
            // through reflection are not stopped by a stack walk.
            [ReflectionPermission(SecurityAction.Assert, Flags=ReflectionPermissionFlag.MemberAccess)]
            get;
        }

        /// <summary>
        /// Status de la connection
        /// </summary>
        public abstract NetAuthenticationStatus Status { get; }

        /// <summary>
        /// Compte connecté
        /// </summary>
        public abstract int AccountId
        {
            get;
            // Only derived identities may assign the account; consumers see it as read-only
            // through IWSIdentity.
            protected set;
        }

        /// <summary>
        /// Langue du compte s'il y a lieu (=-1 lorsque la connection authentifie un service pour le support d'une application)
        /// </summary>
        public abstract int LangId { get; }

        /// <summary>
        /// Code ISO de la langue du compte s'il y a lieu (=VIDE lorsque la connection authentifie un service pour le support d'une application)
        /// </summary>
        public abstract string IsoLang { get; }

        /// <summary>
        /// Code ISO du pays du compte s'il y a lieu (=VIDE lorsque la connection authentifie un service pour le support d'une application)
        /// </summary>
        public abstract string CountryISOCode { get; }

        /// <summary>
        /// Mail du compte s'il y a lieu (=VIDE lorsque la connection authentifie un service pour le support d'une application)
        /// </summary>
        public abstract string Email { get; }

        /// <summary>
        /// Vrai lorsque l'utilisateur connecté est Administrateur sur le site de connection
        /// </summary>
        public abstract bool IsAdmin { get; }
        
        /// <summary>
        /// Code de la devise du compte.
        /// </summary>
        public abstract int CurrencyCode { get; }

        /// <summary>
        /// Vrai lorsque le site de connection est un site en environnement "Open-Entreprise"
        /// </summary>
        public abstract bool IsOpenEntreprise { get; }
        
        /// <summary>
        /// Returns a key that could allow a service to identify its self into other service without to use the Token (that can't be pass through thread)
        /// </summary>
        public abstract string SecurityKey { get; }

        /// <summary>
        /// Minimal constructor of the abstract class.
        /// </summary>
        protected AbstractWSIdentity() { }

        #region IWSIdentityContext Members

        #region Explicite Dispose Pattern Implementation

        /// <summary>
        /// Frees the bound data context first; the finally block makes sure the base dispose still
        /// runs if freeing the context throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeObject(context);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        #endregion

        /// <summary>
        /// Explicit implementation keeps the context off the public surface; it is reached only
        /// through IWSIdentityContext, as WSIdentityHelper does. The field is not serialized, so a
        /// deserialized identity starts with a null context.
        /// </summary>
        IWSDataContext IWSIdentityContext.Context
        {
            get { return context; }
            set { context = value; }
        }

        #endregion
    }
}
